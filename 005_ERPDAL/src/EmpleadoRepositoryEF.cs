/*
 * Queries employee data. There is a search over employees whose third-party record is flagged as
 * an employee, a lookup by id built on that search, and a list of retention-policy assignments
 * that can be filtered by name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using ERP.Entities.Results.Payroll.Taxes;
using ERP.Entities.DTO.Payroll;
using System.Linq.Expressions;
using ERP.Entities.DTO.Payroll.Taxes;
using ERP.Enumeraciones.Payroll;
using ERP.Constants.Payroll;
using ERP.Entities.Results.Payroll;
using ERP.Entities.Results;
using Fennetix.Tratamientos;
using ERP.Enumeraciones.Common;
using ERP.Entities.Run;
using System.Data;
using ERP.DAL.Helper;
using ERP.DAL.Repositories;
using ERP.Constants;

namespace ERP.DAL
{
    public class EmpleadoRepositoryEF : ERP.DAL.Repositories.RepositoryEF<ERP.Entities.empleado>
    {
        public EmpleadoRepositoryEF(ERP.DAL.Repositories.UnitOfWorkEF uow)
            : base(uow)
        {
        }

        public EmpleadoResult GetByIDResult(string id)
        {
            // Reuses the search with no keyword; returns null when no employee has this id and
            // throws if more than one does.
            return GetEmpleadosResults(null, id).SingleOrDefault();
        }


        public List<RetePoliticaAplicaResult> GetempleadosAplicanParaRetencionResults(string Palabrabusqueda)
        {
            IQueryable<retepoliticaaplica> list = DC.retepoliticaaplica
                .Select(t => t);
                if (Palabrabusqueda != null && !string.IsNullOrEmpty(Palabrabusqueda))
                {
                    // Only an exact full-name match is kept; a null or empty keyword returns every
                    // assignment.
                    list = list.Where(t =>  t.tercero.nombrecompleto == Palabrabusqueda);
                }
                   
            return list.Select(t => new RetePoliticaAplicaResult()
            {
                id= t.id,
                terceroID = t.terceroID,
                procedimiento= t.procedimiento,
                nomempleado= t.tercero.nombrecompleto,
                fechainicio = t.fechainicio,
                fechafin = t.fechafin,
                nomciudad= t.tercero.ciudad.nombre,
            }).ToList();
        }
        public List<EmpleadoResult> GetEmpleadosResults(string Palabrabusqueda, string empleadoID = null)
        {

            var query = DC.empleado
                .AsNoTracking()
                .Include(t => t.tercero)
                .Where(t => t.tercero.esempleado)
                .Select(t => t);

            if (!string.IsNullOrEmpty(empleadoID))
            {
                query = query.Where(t => t.id == empleadoID);
            }

            if (!string.IsNullOrEmpty(Palabrabusqueda))
            {
                int item = 0;
                if (NumericHelper.IsNumeric(Palabrabusqueda))
                {
                    // Numeric keywords are parsed as decimal and then converted, so "42" gives 42
                    // and "12.5" rounds to 12; values beyond the int range throw
                    // OverflowException.
                    item = Convert.ToInt32(decimal.Parse(Palabrabusqueda));
                }

                // A non-numeric keyword leaves item at 0, so it matches either an exact full name
                // or an asalarial of 0.
                query = query.Where(t => t.asalarial == item || t.tercero.nombrecompleto == Palabrabusqueda);
            }

            return query.Select(t => new EmpleadoResult
            {
                empleado = t
            }).ToList();
        }
    }
}
