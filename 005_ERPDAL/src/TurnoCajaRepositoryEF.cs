using ERP.DAL.Repositories;
using ERP.Entities;
using System;

namespace ERP.DAL
{
	public class TurnoCajaRepositoryEF : RepositoryEF<turnocaja>
	{
		public TurnoCajaRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{ }


		/// <summary>
		/// Cierra el turno de caja enviado por parámetro, graba la fecha actual en fechacierre, pero no cierra los recibos
		/// del turno.
		/// </summary>
		/// <param name="turnocajaID"></param>
		public void CerrarTurno(Guid turnocajaID)
		{
			this.GetById(turnocajaID).fechacierre = DC.GetDateTime();
		} //CerrarTurno
	}
}
