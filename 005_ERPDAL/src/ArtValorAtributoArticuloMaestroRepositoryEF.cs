/*
 * Loads the attribute values assigned to one articulobasemaestroID from
 * artvaloratributoarticulomaestro, in two forms. The first loads full entities with their value
 * text and wraps each one in ArtValorAtributoArticuloMaestroResult in memory. The second projects
 * a flat result in the database, adding the attribute name, the value text and the master
 * article's nombrebusqueda, ordered by atributoID then valorID.
 */
using ERP.Entities;
using ERP.Entities.Results.Article;
using ERP.DAL.Repositories;
using System.Linq;
using System.Collections.Generic;
using ERP.Constants;
using ERP.DAL.Core;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ArtValorAtributoArticuloMaestroRepositoryEF : RepositoryEF<artvaloratributoarticulomaestro>
    {

        public ArtValorAtributoArticuloMaestroRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<ArtValorAtributoArticuloMaestroResult> GetvaloratributoArticuloMaestroResults1(int articulobasemaestroID)
        {
            // Include loads artvalor and its artvalortexto together with each entity. They are
            // therefore already in memory when the result constructor receives the entity after
            // ToList.
            var query = DC.artvaloratributoarticulomaestro
                            .Include(t => t.artvalor.artvalortexto)
                            .Where(t => t.articulobasemaestroID == articulobasemaestroID)
                            .Select(q => q)
                            .ToList()
                            .Select(r =>
                            {
                                var res = new ArtValorAtributoArticuloMaestroResult(r);
                                return res;
                            })
                            .ToList();
            return query;
        }

        /// <summary>Valores de atributo de un artículo maestro, con los nombres del atributo y del valor.</summary>
        public List<ArtValorAtributoArticuloMaestro_Result> GetvaloratributoArticuloMaestroResults2(int articulobasemaestroID)
        {
            // Navigation properties used in the projection become joins in the generated SQL, and
            // only the listed columns are read.
            return DC.artvaloratributoarticulomaestro
                .Where(t => t.articulobasemaestroID == articulobasemaestroID)
                .OrderBy(t => t.atributoID).ThenBy(t => t.valorID)
                .Select(t => new ArtValorAtributoArticuloMaestro_Result
                {
                    id = t.id,
                    articulobasemaestroID = t.articulobasemaestroID,
                    atributoID = t.atributoID,
                    valorID = t.valorID,
                    nomatributo = t.artatributo.nombre,
                    nomvaloratributo = t.artvalor.artvalortexto.valortexto,
                    nomarticulomaestro = t.articulobasemaestro.nombrebusqueda
                })
                .ToList();
        }
    }
}
