/*
 * Lists payment conditions as CondiPagoResult rows sorted by nombre, optionally narrowed by an
 * exact code and by a search word.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;
using ERP.Entities;
using ERP.Entities.Results.CashFlow;

namespace ERP.DAL
{
	public class CondiPagoRepositoryEF : RepositoryEF<condipago>
	{
		public CondiPagoRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{
		}

		/// <summary>
		/// Busqueda de condicion de pago para listado.
		/// </summary>
		public List<CondiPagoResult> GetCondipagosResults(string palabraBuscada = null, string condipagoID = null)
		{
			IQueryable<condipago> queryCondipagos = DC.condipago.OrderBy(t => t.nombre);
			// When both arguments are given, the two filters apply together, so a row must match
			// both.
			if (condipagoID is not null)
			{
				queryCondipagos = queryCondipagos.Where(q => q.codigo == condipagoID);
			}
			if (palabraBuscada is not null)
			{
				// Matches the word anywhere in the code or the name, for example "30" finds code
				// "C30".
				queryCondipagos = queryCondipagos.Where(q => (q.codigo.Contains(palabraBuscada)
								  || q.nombre.Contains(palabraBuscada)));
			}
			// Only codigo, nombre and fpagoID are projected, and ToList runs the query.
			var condipagosresults = queryCondipagos.Select(q => (new CondiPagoResult()
			{
				codigo = q.codigo,
				nombre = q.nombre,
				fpagoID = q.fpagoID,
			}));
			return condipagosresults.ToList();
		}
	}
}
