/*
 * Reads rows of artopcionesvalortipoatributo and wraps each one in an
 * ArtOpcionesValorTipoAtributoResult, either for a single atributoID or for every row. Both
 * methods query through the DC context inherited from RepositoryEF, run filtering and ordering in
 * the database, and build the results in memory after ToList.
 */
using ERP.DAL.Repositories;
using System.Collections.Generic;
using System.Linq;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.Results.Article;

namespace ERP.DAL
{
    public class ArtOpcionesValorTipoAtributoRepositoryEF : RepositoryEF<artopcionesvalortipoatributo>
    {
        public ArtOpcionesValorTipoAtributoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        ///     Obtiene todos los valores de artopcionesvalortipoatributo.
        /// </summary>
        /// <param name="artatributoid"></param>
        /// <returns>Lista de <see cref="ArtOpcionesValorTipoAtributoResult">ArtOpcionesValorTipoAtributoResult</see></returns>
        public List<ArtOpcionesValorTipoAtributoResult> GetOpcionesValorTipoAtributoResults(string artatributoid)
        {
            // The two inner joins only act as filters. A row is kept only when its valorID has
            // both an artvalor and an artvalortexto row, and it appears once for each matching
            // artvalortexto row. The joined parts are then dropped, and only the option row q.t is
            // wrapped.
            return DC.artopcionesvalortipoatributo
                .Join(
                    DC.artvalor,
                    vta => vta.valorID,
                    av => av.id,
                    (vta, av) => new { vta, av }
                )
                .Join(
                   DC.artvalortexto,
                    vta => vta.vta.valorID,
                    avt => avt.valorID,
                    (vta, avt) => new { t = vta.vta, vta.av, avt }
                )
                .Where(q => q.t.atributoID == artatributoid)
                .ToList()
                .Select(q => new ArtOpcionesValorTipoAtributoResult(q.t))
                .ToList();
        }

        /// <summary>Opciones de valor (texto) de todos los tipos de atributo.</summary>
        public List<ArtOpcionesValorTipoAtributoResult> GetArtOpcionesValorTextoTipoatributoResults2()
        {
            // Every row is returned with no filter, grouped by tipoatributoID through the database
            // ordering.
            return DC.artopcionesvalortipoatributo
                .OrderBy(t => t.tipoatributoID).ThenBy(t => t.valorID)
                .ToList()
                .Select(t => new ArtOpcionesValorTipoAtributoResult(t))
                .ToList();
        }
    }
}
