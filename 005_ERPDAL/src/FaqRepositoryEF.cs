/*
 * Repository for faq entities, adding nothing beyond the generic EF repository.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.CRM;
using ERP.Entities.Results;

namespace ERP.DAL
{
    public class FaqRepositoryEF : RepositoryEF<faq>
    {

        public FaqRepositoryEF(UnitOfWorkEF Uow) : base(Uow)
        {
        }

    }
}
