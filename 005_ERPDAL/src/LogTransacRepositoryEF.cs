/*
 * Builds the transaction log report for a date range. One LINQ query left-joins each log row to
 * its third party and article and narrows the rows with the optional filters. It projects the rows
 * to LogTransacResult in the database, then fills in operation-type names in memory from
 * TipoOperacionLog.Coleccion.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.General;
using Microsoft.EntityFrameworkCore;
using ERP.Constants;
using System.Linq.Expressions;

namespace ERP.DAL
{
    public class LogTransacRepositoryEF : RepositoryEF<logtransac>
    {
        public LogTransacRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<LogTransacResult> GetLogTransacResults(DateTime fechaini, DateTime fechafin, string tipooper = null, List<string> usuariosID = null, string tipo = null)
        {
            // Both bounds are inclusive, so a row stamped exactly at fechafin is kept.
            var query = DC.logtransac.Where(lg => lg.fechaoper >= fechaini && lg.fechaoper <= fechafin);

            // DefaultIfEmpty makes both joins left joins, so log rows without a matching third
            // party or article still appear.
            var query1 = from lg in query
                         from ter in DC.tercero.Where(x => x.id == lg.terceroID).DefaultIfEmpty()
                         from art in DC.articulo.Where(x => x.codigo == lg.articuloID).DefaultIfEmpty()
                         select new { lg, ter, art };


            if (tipooper != null) { query1 = query1.Where(q => q.lg.tipooper == tipooper); }
            // A null list skips the user filter, while an empty list matches no rows.
            if (usuariosID != null) { query1 = query1.Where(q => usuariosID.Contains(q.lg.usuario)); }
            if (tipo != null) { query1 = query1.Where(q => q.lg.tipo == tipo); }

            var query2 = query1.Select(q => new LogTransacResult()
            {
                id = q.lg.id,
                usuario = q.lg.usuario,
                fechaoper = q.lg.fechaoper,
                tipooper = q.lg.tipooper,
                tipo = q.lg.tipo,
                numero = q.lg.numero,
                fechadoc = q.lg.fechadoc ?? default(DateTime),
                terceroID = q.lg.terceroID,
                articuloID = q.lg.articuloID,
                logpcname = q.lg.logpcname,
                observa = q.lg.observa,
                nomtercero = q.lg.terceroID + "-" + q.ter.nombrecompleto,
                nomarticulo = q.lg.articuloID + "-" + q.art.detalle

            }).ToList();

            foreach (LogTransacResult r in query2)                //SE COLOCA EL NOMBRE DEL TIPO DE OPERACION PARA QUE NO QUEDE EN BLANCO
            {
                // Codes that are not in the collection leave nomtipooper as it was projected.
                string nom = TipoOperacionLog.Coleccion.Where(clad => clad.Codigo == r.tipooper).FirstOrDefault()?.Nombre;
                if (nom != null) r.nomtipooper = nom;
            }

            return query2;
        }
    }
}
