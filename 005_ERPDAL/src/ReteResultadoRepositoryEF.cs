/*
 * Reads retention result rows: one query returns the rows of a single document, and another
 * returns rows in a date range, each with the third party's name, its retention class name and its
 * contract. That second query can be narrowed to given contracts and payrolls. The date filter and
 * the third-party join run in the database. After the rows are loaded, the class lookup and the
 * contract filtering run in memory.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class ReteResultadoRepositoryEF : RepositoryEF<reteresultado>
    {
        public ReteResultadoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Returns every row whose documentID equals docID, or an empty list when none match.
        /// </summary>
        public async Task<List<reteresultado>> GetReteResultados(int docID)
        {
            return await DC.reteresultado.Where(q => q.documentID ==docID).ToListAsync();
        }

        public async Task<List<ReteResultadoResult>> GetReteResultadoResults(
            DateTime perini,
            DateTime perfin, string[] conts = null, string[] noms = null)
        {
            try
            {

                // Turns the class dictionary into id/name pairs so that each row can be matched to
                // its class name by numeric key.
                var claseList = ERP.Constants.ConstantsHelper.GetDiccionario<ERP.Constants.ClaseRetecodigo>()
                    .Select(kv => new dClases { id = (int)kv.Key, nombre = kv.Value })
                    .ToList();

                var subClaseList = ERP.Constants.ConstantsHelper.GetDiccionario<ERP.Constants.SubclaseRetecodigo>()
                    .Select(kv => new dClases { id = (int)kv.Key, nombre = kv.Value })
                    .ToList();

                // This is an inner join, so rows whose terceroID has no tercero are left out. Both
                // date bounds are inclusive, so a row dated exactly perfin is kept.
                var ree = DC.reteresultado.Join(DC.tercero,
                    q => q.terceroID,
                    ter => ter.id,
                    (q, ter) => new
                    {
                        q,
                        ter
                    })
                    .Where(w => ( w.q.fecha >= perini) && (w.q.fecha <= perfin) );

                // ToList ends the database query, and the later joins run in memory as inner
                // joins. They drop rows whose class id is missing from the dictionary or whose
                // contract id has no contrato row. A null conts or noms turns that filter off.
                // Contract ids are compared as strings, so contract 15 matches only "15". Class 3
                // with name N yields Nombreclaseretecodigo "3-N".
                return
                    ree.Select(q => new ReteResultadoResult
                    {
                        ClaseRetecodigoid = q.q.claseretecodigoid,
                        ContratoID = q.q.contratoID,
                        Detalle = q.q.detalle,
                        DocumentID = q.q.documentID,
                        Fecha = q.q.fecha,
                        Id = q.q.id,
                        Nombre = q.ter.nombrecompleto,
                        TerceroID = q.q.terceroID,
                        Valor = q.q.valor,
                        Orden = q.q.orden
                    })
                    .ToList()
                    .Join(claseList, q => q.ClaseRetecodigoid, cl => cl.id, (q, cl) => new { q, cl })
                    .Join(DC.contrato, c => c.q.ContratoID, con => con.id, (c, con) => new { c, con })
                    .Where(c => (conts == null || conts.Contains(System.Convert.ToString(c.c.q.ContratoID))) && //valida que el id exista dentro del array de ids q llego como parametro
                                (noms == null || noms.Contains(c.con.nominaID))) //La última condición (noms == null || noms.Contains(c.con.nominaID)) filtra los resultados según 
                    //el valor de noms. Si noms no es null, verifica si c.con.nominaID existe en noms. Si c.con.nominaID está en noms, conserva el resultado; si no, lo descarta
                    .Select(c => new ReteResultadoResult
                    {
                        ClaseRetecodigoid = c.c.q.ClaseRetecodigoid,
                        ContratoID = c.c.q.ContratoID,
                        Detalle = c.c.q.Detalle,
                        DocumentID = c.c.q.DocumentID,
                        Fecha = c.c.q.Fecha,
                        Id = c.c.q.Id,
                        Nombre = c.c.q.Nombre,
                        TerceroID = c.c.q.TerceroID,
                        Valor = c.c.q.Valor,
                        Nombreclaseretecodigo = Convert.ToString(c.c.q.ClaseRetecodigoid) + "-" + c.c.cl.nombre,
                        Orden = c.c.q.Orden,
                    })
                    .ToList();
            }
            catch (Exception ex)
            {
                // Only the message is passed on; the original exception is not attached as the
                // inner exception.
                throw new ApplicationException(ex.Message);

            }
           

            }

        /// <summary>
        /// Id/name pair built from a constants dictionary for the in-memory class join.
        /// </summary>
        protected class dClases
        {
            public int id { get; set; }
            public string nombre { get; set; }
        }
    }
}
