/*
 * Reads the novepuntos rows of one client, ordered by date, and returns them as NovePuntosResult
 * objects; the rest of its behaviour is inherited from RepositoryEF.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Sales.Loyalty;
using System.Collections.Generic;
using System.Linq;


namespace ERP.DAL
{
    public class NovePuntosRepositoryEF : RepositoryEF<novepuntos>
    {
        public NovePuntosRepositoryEF(UnitOfWorkEF uow) : base(uow) { }



        public System.Collections.Generic.List<NovePuntosResult> GetNovePuntosView(string clienteId_)
        {

            // A client id with no rows yields an empty list. The projection is built inside the
            // query, so only the five listed columns are fetched.
            return DC.novepuntos.Where(nov => nov.clienteID == clienteId_)
                            .OrderBy(nov => nov.fecha) //Ordenado por fecha
                            .Select(nov => new NovePuntosResult
                            {                            
                                clienteID = nov.clienteID,
                                id = nov.id,
                                fecha = nov.fecha,
                                puntos = nov.puntos,
                                observa = nov.observa
                            }).ToList();

        }    


    }
}
