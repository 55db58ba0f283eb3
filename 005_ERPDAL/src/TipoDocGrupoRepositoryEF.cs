/*
 * Builds a query over tipodocgrupo sorted by nombre, narrows it with two optional filters, and
 * returns each match as a TipodocGrupoResult holding codigo and nombre. The filters stack, so a
 * row must pass both when both arguments are given.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class TipoDocGrupoRepositoryEF : RepositoryEF<ERP.Entities.tipodocgrupo>
    {
        public TipoDocGrupoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<ERP.Entities.Results.Document.TipodocGrupoResult> GetTipoDocGrupoResults(string palabrabusqueda = null, string codigoID = null)
        {
            IQueryable<ERP.Entities.tipodocgrupo> tipodocgrupo_qry = from t in DC.tipodocgrupo orderby t.nombre select t;

            // codigoID must equal codigo exactly; an empty string still filters here, unlike an
            // empty search word below.
            if(codigoID != null)
            {
                tipodocgrupo_qry = tipodocgrupo_qry.Where(q => q.codigo == codigoID);
            }

            if (palabrabusqueda != null && !string.IsNullOrEmpty(palabrabusqueda))
            {
                // A row matches when palabrabusqueda appears anywhere within nombre or within
                // codigo.
                tipodocgrupo_qry = tipodocgrupo_qry.Where(q => q.nombre.Contains(palabrabusqueda) | q.codigo.Contains(palabrabusqueda));
            }

            // The orderby set at the start carries through the Where calls, so results stay sorted
            // by nombre.
            return tipodocgrupo_qry.Select(q => new ERP.Entities.Results.Document.TipodocGrupoResult
            {
                codigo = q.codigo,
                nombre = q.nombre,

            }).ToList();
        }

    }
}
