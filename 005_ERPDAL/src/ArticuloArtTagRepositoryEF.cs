/*
 * Lists the tag links of one article, sorted by tag name, each carrying the tag's name and the
 * article's detail.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Article;

namespace ERP.DAL;

public class ArticuloArtTagRepositoryEF : RepositoryEF<articuloarttag>
{
    public ArticuloArtTagRepositoryEF(UnitOfWorkEF uow) : base(uow)
    {
    }

    public List<ArticuloArtTagResult> GetArticuloArtTagResults(string articuloID)
    {
        // articuloID must match exactly, and an article without links gives an empty list; the tag
        // and article names are read through navigation properties inside the same query.
        return DC.articuloarttag.Where(at => at.articuloID == articuloID)
                                .OrderBy(at => at.arttag.nombre)
                                .Select(q => new ArticuloArtTagResult
                                {
                                    id = q.id,
                                    nomarttag = q.arttag.nombre,
                                    nomarticulo = q.articulo.detalle,
                                    arttagid = q.arttagID,
                                    empresaID = q.empresaID
                                })
                                .ToList();
    }
}
