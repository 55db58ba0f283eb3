/*
 * Queries tariva rows from the unit of work's context: rows with a purchase or a sales account
 * set, or a name-ordered list mapped to TarivaResult, optionally narrowed by code and active flag.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Taxes;
using System.Collections.Generic;
using System.Linq;


namespace ERP.DAL 
{ 
    public class TarivaRepositoryEF: RepositoryEF<tariva>
    {
        public TarivaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }


        public List<tariva> GetTarivasDescontables()
        {

            // Keeps rows whose ctaivacompraID is neither null nor empty; ToList runs the query at
            // once.
            var tarivas = DC.tariva.Where(tarv => !string.IsNullOrEmpty(tarv.ctaivacompraID)).ToList();

            return tarivas;
        }





        public List<tariva> GetTarivasPagar()
        {
            // Same filter, applied to ctaivaventaID.
            var tarivas= DC.tariva.Where(tarv => !string.IsNullOrEmpty(tarv.ctaivaventaID)).ToList();
            return tarivas;
        }






        public List<TarivaResult> GetTarIvaResults(string tarivaID = null, bool soloActivos = false)
        {
             IQueryable<tariva> data = DC.tariva
            .OrderBy(t => t.nombre);
            // A null tarivaID skips the code filter, returning every code; filters added after
            // OrderBy keep the name order.
            if (tarivaID != null)
            {
                data = data.Where(q => q.codigo == tarivaID);
            }
            if (soloActivos)
            {
                data = data.Where(q => q.activo);
            }
            return data.Select(q => new TarivaResult()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                piva = q.piva
            }).ToList();
        }


    }
}
