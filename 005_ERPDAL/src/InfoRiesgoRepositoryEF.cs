/*
 * Repository for inforiesgo rows, adding an asynchronous lookup by integer id to the base
 * repository.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using System;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
	public class InfoRiesgoRepositoryEF : RepositoryEF<inforiesgo>
	{
		public InfoRiesgoRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{ }

		public async Task<inforiesgo> GetInfoRiesgoByID(int inforiesgoID)
		{
			// Yields null when no row matches, and throws if several rows share the id.
			return await DC.inforiesgo.Where(t => t.id == inforiesgoID).SingleOrDefaultAsync();
		}
	} //Clase
}
