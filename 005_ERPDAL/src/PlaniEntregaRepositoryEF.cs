using ERP.DAL.Repositories;
using ERP.Entities;
using System.Linq;

namespace ERP.DAL
{
	public class PlaniEntregaRepositoryEF : RepositoryEF<planientrega>
	{
		public PlaniEntregaRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{ }


		/// <summary>
		/// Busca una entrega por el número externo o de liquidación
		/// </summary>
		public planientrega BuscarPorNumExterno(string numexter)
		{
			return DC.planientrega.Where(dat => dat.numexterno == numexter).SingleOrDefault();
		}
	}
}
