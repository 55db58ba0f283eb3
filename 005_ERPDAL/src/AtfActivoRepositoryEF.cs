/*
 * Reads fixed assets from the atfactivo set of the data context (DC, from the RepositoryEF base)
 * and shapes them three ways: a code-to-id dictionary, a list of results ordered by name, and
 * search DTOs split by whether the asset is principal. Two methods take an optional asset id as a
 * string and narrow the query to that one row when it is given. Each query is built as an
 * IQueryable and runs only at its ToList call.
 */
using ERP.DAL.Repositories;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.Results.FixedAssets;

using ERP.Entities.DTO;
using System.Linq.Expressions;
using ERP.Constants;
using ERP.Entities.DTO.FixedAssets;
using Binapps.Common.Core;
using ERP.Entities.General;

namespace ERP.DAL
{
    public class AtfActivoRepositoryEF : RepositoryEF<atfactivo>
    {
        public AtfActivoRepositoryEF(UnitOfWorkEF UoW) : base (UoW) { }

        public Dictionary<string, long> GetActivosDictionaryID(String atfactivoID = null)
        {
            var atfactivolist = from t in DC.atfactivo select t;

            // A null id leaves the query unfiltered, so every asset is returned.
            if (atfactivoID != null)
            {
                atfactivolist = atfactivolist.Where(q => q.id == Convert.ToInt64(atfactivoID));
            }
            // Rows are loaded before the dictionary is built, keyed by code. If two assets in the
            // filtered set share a code, ToDictionary throws, so codes must be unique here.
            return atfactivolist.ToList().Select(t => new { id = t.id, codigo = t.codigo }).ToDictionary(t => t.codigo, t => t.id);
        }

        public List<AtfActivoResult> GetAtfActivoResults(String atfactivoID = null)
        {
            IQueryable<atfactivo> atfactivolist = (from t in DC.atfactivo orderby t.nombre select t);

            if (atfactivoID != null)
            {
                atfactivolist = atfactivolist.Where(q => q.id == Convert.ToInt64(atfactivoID));
            }

            return atfactivolist
                .Select(q => new AtfActivoResult()
                {
                    id = q.id,
                    codigo = q.codigo,
                    nombre = q.nombre,
                    atfactivopadre = q.atfactivopadre,
                    esactivoprincipal = q.esactivoprincipal
                }).ToList();
        }

        public List<AtfAssetSearchDTO> GetAtfAssetSearchDTOs(Boolean TraerPrincipal = false)
        {
            var qtemp = from a in DC.atfactivo
                                   from actprinc in DC.atfactivo.Where(t => a.activoprincipalID == t.id).DefaultIfEmpty()                                    
                                   select new { a, actprinc };
            // With the default false, only non-principal assets come back; passing true returns
            // only principal ones.
            qtemp = qtemp.Where(h => h.a.esactivoprincipal == TraerPrincipal);

            var q = (from t in qtemp select new { t.a.id, t.a.codigo, t.a.nombre, t.a.esactivoprincipal, t.a.atfactivopadre }).OrderBy(t => t.nombre);
          
            return q.ToList().Select(q => new AtfAssetSearchDTO()
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre,
                esactivoprincipal = q.esactivoprincipal,
                atfactivopadre=q.atfactivopadre
            }).ToList();
        }
    }
}
