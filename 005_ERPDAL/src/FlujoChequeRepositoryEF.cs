/*
 * Repository for flujocheque history rows that adds nothing to the base RepositoryEF.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities.Errors;
using ERP.Entities;

namespace ERP.DAL
{
	public class FlujoChequeRepositoryEF : RepositoryEF<flujocheque>
	{

		public FlujoChequeRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{
		}
	}
}
