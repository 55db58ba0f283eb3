/*
 * Reads the tmpfacturas staging table, either all rows for one file and sheet or the distinct file
 * and sheet pairs present.
 */
using ERP.Entities;
using ERP.Entities.Results.Integration;
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class TmpFacturasRepositoryEF : RepositoryEF<tmpfacturas>
    {
        public TmpFacturasRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        public List<tmpfacturas> GetTmpfacturas(string archivo, string hoja)
        {
            // Both archivo and hoja must match exactly; a null argument matches only rows where
            // that column is also null.
            return (from tmpf in DC.tmpfacturas
                    select tmpf).Where(tmpf => tmpf.archivo == archivo
                                                && tmpf.hoja == hoja)
                    .ToList();
        }

        public List<TmpImportacionesFacturaResumidaResult> GetArchivosImportados()
        {
            // Grouping by archivo and hoja yields one result per distinct pair, with no counts and
            // no ordering.
            var r = (from tmpf in DC.tmpfacturas
                     group tmpf by new { tmpf.archivo, tmpf.hoja } into Group
                     select new TmpImportacionesFacturaResumidaResult
                     {
                         archivo = Group.Key.archivo,
                         Hoja = Group.Key.hoja
                     });

            return r.ToList();
        }
    }
}
