using ERP.Entities;
using ERP.Entities.Results.Commission;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
	public class GrupoReglaRepositoryEF : ERP.DAL.Repositories.RepositoryEF<gruporegla>
	{
		public GrupoReglaRepositoryEF(ERP.DAL.Repositories.UnitOfWorkEF uow) : base(uow)
		{ }

		/// <summary>
		/// Devuelve el listado de los grupos de reglas de comisión en un resultset para ser usado en la pantalla de comisiones
		/// </summary>
		public List<GrupoReglaResult> GetGrupoReglaResults(string Palabrabusqueda)
		{
			var querygr = DC.gruporegla.Select(r => new GrupoReglaResult
			{
				gruporegla = r,
				nombretipocomision = r.tipocomision == "R" ? "Recaudo" : (r.tipocomision == "V" ? "Venta" : "No Aplica")
			}).ToList();

			return querygr;
		}
	}
}
