/*
 * Lists active monthly deduction rows joined to their tercero, with an optional text search on the
 * tercero. FiltroSubclaseRetededucmensual returns fixed subclass codes, as strings, for a class
 * number, using the same sets as FiltroSubclaseRetecod.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using ERP.Entities.Results.Payroll.Taxes;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ReteDeducMensualRepositoryEF : RepositoryEF<retededucmensual>
    {
        public ReteDeducMensualRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }
        /// <summary>
        /// Returns only rows whose inactivo is false, each wrapped in a ReteDeducMensualResult.
        /// </summary>
        public List<ReteDeducMensualResult> GetReteDeducMensualResults(string Palabrabusqueda, PeriodoNomiDTO periodoNomiDTO, DateTime? f1 = null, DateTime? f2 = null)
        {
            if (periodoNomiDTO != null)
            {
                // The inner join leaves out deduction rows whose terceroID has no matching
                // tercero.
                var q = DC.retededucmensual.Join(DC.tercero, r => r.terceroID, ter => ter.id, (r, ter) => new { r, ter }).Where(h => h.r.inactivo == false)
                    .Select(h => new { h.r, h.ter });
                // A null search word means no filter. Otherwise a row is kept when the tercero's
                // full name contains the word or when the word equals the terceroID exactly.
                if (Palabrabusqueda != null)
                {
                    q = q.Where(r => r.ter.nombrecompleto.Contains(Palabrabusqueda) || r.r.terceroID == Palabrabusqueda);
                }
                // Only the deduction entity is kept; the tercero is used only for the search
                // filter.
                return q.Select(r => new ReteDeducMensualResult
                {
                    retededucmensual = r.r,

                }).ToList();
            }
            else {
                // The query and the search filter are built the same way as when a period is
                // given.
                var q = DC.retededucmensual.Join(DC.tercero, r => r.terceroID, ter => ter.id, (r, ter) => new { r, ter }).Where(h => h.r.inactivo == false)
                    .Select(h => new { h.r, h.ter });
                if (Palabrabusqueda != null)
                {
                    q = q.Where(r => r.ter.nombrecompleto.Contains(Palabrabusqueda) || r.r.terceroID == Palabrabusqueda);
                }
                return q.Select(r => new ReteDeducMensualResult
                {
                    retededucmensual = r.r,

                }).ToList();
            }
        }
        
     /// <summary>
     /// Class 1 gives 8 codes, class 2 gives 6, class 3 gives 3 and class 4 gives 4; any other
     /// number gives an empty array.
     /// </summary>
     public string [] FiltroSubclaseRetededucmensual(int clase)
            {
    string[] FiltroSubClase =new string[]{ };
    if (clase == 1)
            {
                FiltroSubClase = new string[] {
                    1.ToString().Trim(), 8.ToString().Trim(),
                     2.ToString().Trim(), 13.ToString().Trim(), 15.ToString().Trim(),
                 12.ToString().Trim(), 5.ToString().Trim(), 14.ToString().Trim()
                    };
            }
            if (clase == 2)
            {
               FiltroSubClase = new string[] {
              4.ToString().Trim(), 6.ToString().Trim(),
              18.ToString().Trim(), 3.ToString().Trim(),
             20.ToString().Trim(), 5.ToString().Trim()

                };
            }
            if (clase == 3)
            {
                FiltroSubClase = new string[] {
               9.ToString().Trim(), 10.ToString().Trim(),
               11.ToString().Trim() };
            }
            if (clase == 4)
            {
                FiltroSubClase = new string[] {
               7.ToString().Trim(), 15.ToString().Trim(),
               17.ToString().Trim(),19.ToString().Trim()};
            }
            return FiltroSubClase;}
    }
}
