/*
 * Reads absence-concept mapping rows through the data context DC, which comes from the
 * RepositoryEF base built on a UnitOfWorkEF. It returns raw entities, a single entity by id, or
 * result objects that join conceptonomina twice to add both concept names. The list methods take
 * an optional absence concept ID to narrow the rows.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class ConceptosPorAusentismoRepositoryEF:RepositoryEF<conceptosporausentismo>
    {
        public ConceptosPorAusentismoRepositoryEF(UnitOfWorkEF uow):base(uow)
        {
            
        }
        public List<conceptosporausentismo> GetConceptosporausentismo(string conceptoausentismoID = null)
        {
            var queryable = from cn in DC.conceptosporausentismo
                            select cn;
            var data = (from q in queryable
                        select q).ToList();
            // A null ID returns every row; otherwise the list is replaced by only the rows whose
            // conceptoausentismoID matches exactly.
            if (conceptoausentismoID != null)
            {
                data = (from q in queryable
                        where q.conceptoausentismoID == conceptoausentismoID
                        select q).ToList();
            }
            return data;
        }
        public conceptosporausentismo GetConceptosporausentismoPorID(int ID)
        {
            var queryable = from cn in DC.conceptosporausentismo
                            where cn.id == ID
                            select cn;
            // Yields null when no row has that id.
            return queryable.FirstOrDefault();
        }

        public List<conceptosPorAusentismoResult> GetConceptosporausentismoResult(string conceptoausentismoID = null)
        {
            // These are inner joins, so a row is left out if either code has no conceptonomina
            // match, and a repeated codigo repeats the row.
            var queryable = from ca in DC.conceptosporausentismo
                            join cn in DC.conceptonomina on ca.conceptoausentismoID equals cn.codigo
                            join cn2 in DC.conceptonomina on ca.conceptoID equals cn2.codigo
                            select new conceptosPorAusentismoResult()
                            {
                                conceptoausentismoID = ca.conceptoausentismoID,
                                conceptoID = ca.conceptoID,
                                id = ca.id,
                                nombreConcepto = cn2.nombre,
                                nombreConceptoAusentismo = cn.nombre,
                                solotiempo = ca.solotiempo,
                            };
            var data = (from q in queryable
                        select q).ToList();
            
            if (conceptoausentismoID != null)
            {
                // The filter runs on the projected property of the joined query, so the same join
                // rules apply.
                data = (from q in queryable
                        where q.conceptoausentismoID == conceptoausentismoID
                        select q).ToList();
            }
            return data;
        }
    }
}
