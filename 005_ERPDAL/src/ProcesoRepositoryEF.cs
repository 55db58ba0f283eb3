/*
 * Lists proceso rows of the enterprise in DC.CurrentTransactionEnterpriseID whose estado is in a
 * given set. Rows are ordered and projected into ProcesoResult objects.
 */
using System.Collections.Generic;
using System.Linq;
using Microsoft.EntityFrameworkCore; 
using System.Threading.Tasks;
using ERP.Entities;
using ERP.DAL.Repositories;
using ERP.Entities.Results.Document;

namespace ERP.DAL
{
    public class ProcesoRepositoryEF : RepositoryEF<ERP.Entities.proceso>
    {
        public ProcesoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }

        public async Task<List<ProcesoResult>> GetQueueTasksSchedulerResults(int[] State = null)
        {

            // Only a null State falls back to estado 0, 3 and 2, and their order is irrelevant
            // because they only feed Contains. An empty array is kept and yields an empty list.
            if (State == null)
                State = new int[] { 0, 3, 2 };

            // ThenBy on idpadre orders rows that share a fechahora, and only six columns are
            // selected.
            return await DC.proceso
              .Where(d => State.Contains(d.estado) && d.empresaID == DC.CurrentTransactionEnterpriseID).OrderBy(d => d.fechahora).ThenBy(d => d.idpadre)
              .Select(d => new ProcesoResult()
              {
                  id = d.id,
                  idpadre = d.idpadre,
                  estado = d.estado,
                  versionfila = d.versionfila,
                  parametros = d.parametros,
                  resultado = d.resultado,
              })
              .ToListAsync();

        }

    }
}
