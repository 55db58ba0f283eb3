/*
 * Repository over artsmodelopre that adds only a constructor passing the unit of work to
 * RepositoryEF.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Sales.Prices;
using ERP.Entities.Results;

namespace ERP.DAL
{
    public class ArtsModeloPreRepositoryEF : RepositoryEF<artsmodelopre>
    {
  
        public ArtsModeloPreRepositoryEF(UnitOfWorkEF uow) : base(uow) { }



    }
}
