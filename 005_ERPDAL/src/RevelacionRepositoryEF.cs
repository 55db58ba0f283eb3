/*
 * Reads revelacion records in three ways: the highest code for a type in the current enterprise, a
 * search by name or code, and the revelacion ID tied to a document.
 */
using ERP.Entities;
using ERP.Entities.Results.IFRS;
using System.Collections.Generic;
using System.Linq;
using Z.EntityFramework.Plus;
using Binapps.Common.Data.Core;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class RevelacionRepositoryEF : RepositoryEF<revelacion>
    {
        public RevelacionRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        public int GetCodigoNext(string tiporevela)
        {
            // Returns the largest existing codigo for the type in the current enterprise, or 0
            // when there is none; no increment is applied here.
            return DC.revelacion.Where(it => it.empresaID == DC.CurrentTransactionEnterpriseID && it.tipo == tiporevela).Max(it => it.codigo) ?? 0;
        }

        public List<RevelacionResult> GetResultBusq(string palabrabusc = null)
        {
            // Empty input is treated like null, so an empty search returns every revelacion with
            // no enterprise filter.
            if (string.IsNullOrEmpty(palabrabusc))
            {
                palabrabusc = null;
            }
            var query = from tx in DC.revelacion
                        select tx;
            if (palabrabusc != null)
            {
                // Matches a name substring or the exact code text: "15" matches codigo 15 and any
                // name containing 15.
                query = query.Where(q => q.nombre.Contains(palabrabusc) || q.codigo.ToString() == palabrabusc);
            }
            return query.Select(q => new RevelacionResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre,
                inactivo = q.inactivo,
                nota = q.nota,
                tipo = q.tipo
            }).ToList();

        }

        public int? GetRevelacionPorDocumentoID(int documentoID)
        {
            int? result = null;

            // Only the first matching revelacion is read, with no ordering, so when several share
            // the documentoID which one is returned is not fixed; null means none.
            var queryFirstOrDefault = (from rev in DC.revelacion
                                        where rev.documentoID == documentoID
                                        select new { id = rev.id, docID = rev.documentoID }).FirstOrDefault();

            if (queryFirstOrDefault != null)
                result = queryFirstOrDefault.id;

            return result;
        }
    }
}
