/*
 * Provides data access for articulo records: loading articles with related data, deleting them
 * with their articulobase, raw-SQL article searches, sales-price lookup, master/variant handling,
 * duplication, and stock balances. The searches build SQL text and a parameter list side by side.
 * Each placeholder is named @pN from the list's Count just before the matching Add, so the Nth
 * value binds to @pN when FromSqlRaw runs. Lookups that return one article often call
 * LoadIncludesSearchedArticle afterwards, so the context also holds the related rows the caller
 * reads next. Balance queries go through DC functions or a stored procedure, scoped to DC's
 * current transaction enterprise ID.
 */
using Fennetix.Common.Core;
using Fennetix.Common.Core.Extensions;
using Fennetix.Common.Serialization;
using ERP.Constants;
using ERP.DAL.Core.Extensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Business;
using ERP.Entities.DTO.Article;
using ERP.Entities.Results;
using ERP.Entities.Results.Article;
using ERP.Entities.Results.Inventory;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Linq.Expressions;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using Z.EntityFramework.Plus;
using Array = System.Array;
using TiposArticulo = ERP.Constants.TiposArticulo;

namespace ERP.DAL
{
    /// <summary>
    /// Repository for articulo. DBSet, DC, UOW, DeleteAsync, Add, BulkSaveChanges and
    /// GetRepositoryEntityState used below are members inherited from RepositoryEF&lt;articulo&gt;,
    /// which receives the unit of work given to the constructor.
    /// </summary>
    public class ArticuloRepositoryEF : RepositoryEF<articulo>, IArticuloRepository
    {
        public ArticuloRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Single source of the full include graph, so GetMasterDataByID and GetAllMasterData
        /// always load the same relationships.
        /// </summary>
        private IQueryable<articulo> GetMasterDataQuery()
        {
            return DBSet.IncludeAllRelationships();
        }

        public async Task<articulo> GetMasterDataByID(string codigo)
        {
            // SingleOrDefaultAsync returns null when no article has this codigo and throws if more
            // than one does.
            var item = await GetMasterDataQuery().SingleOrDefaultAsync(t => t.codigo == codigo);
            return item;
        }

        public articulo GetByIDWithIncludeArticuloBase(string codigo)
        {
            // The chained Include loads the article's articulobase and that base's parent base in
            // the same query. The parent is null for a base that has none.
            var item = DBSet.Include(x => x.articulobase.articulobasepadre)
                            .SingleOrDefault(t => t.codigo == codigo);
            return item;
        }

        public Task<articulo> GetByIDWithIncludeArticuloBaseAsync(string codigo)
        {
            // Returns the query task without awaiting it, so the caller's await sees the same
            // result or exception as the synchronous version.
            var item = DBSet.Include(x => x.articulobase.articulobasepadre)
                            .SingleOrDefaultAsync(t => t.codigo == codigo);
            return item;
        }

        public async Task<List<articulo>> GetAllMasterData()
        {
            // Materializes every article with the whole include graph, so the cost grows with the
            // size of the catalog and its relations.
            var items = await GetMasterDataQuery().ToListAsync();
            return items;
        }

        public articulo GetByIDWithIncludeGrupoCtas(string codigo)
        {
            // Loads only the grupoctas navigation with the article, and nothing else.
            var item = DBSet.Include(x => x.grupoctas)
                            .SingleOrDefault(t => t.codigo == codigo);
            return item;
        }

        public void RemoveWithIncludeArticuloBase(articulo item)
        {
            // The state checks make repeated calls harmless: an entity already marked Deleted is
            // not passed to Remove a second time. Nothing reaches the database until the changes
            // are saved.
            if (GetRepositoryEntityState(item) != RepositoryEntityState.Deleted)
            {
                // The base is read into a local before Remove, so it is still at hand when it is
                // handed to its own repository.
                var articuloBase = item.articulobase;
                DBSet.Remove(item);
                // The articulobase is removed through ArticuloBaseRepo because DBSet here only
                // covers articulo.
                if (UOW.ArticuloBaseRepo.GetRepositoryEntityState(articuloBase) !=
                    RepositoryEntityState.Deleted)
                    UOW.ArticuloBaseRepo.Remove(articuloBase);
            }
        }

        public async Task DeleteWithIncludeArticuloBase(string codigo)
        {
            // Reads the articulobaseID before the article row is deleted, because once the row is
            // gone that link can no longer be looked up.
            var articuloBaseIDToDelete = (from a in DC.articulo
                                          where a.codigo == codigo
                                          select a.articulobaseID).SingleOrDefault();

            await DeleteAsync(t => t.codigo == codigo);
            // The ID is null when no article has this code or the article has no base. In that
            // case only the article delete runs, and it matches nothing if the code was not found.
            if (articuloBaseIDToDelete != null) await UOW.ArticuloBaseRepo.DeleteAsync(t => t.id == articuloBaseIDToDelete);
        }

        /// <summary>
        /// carga los include que se necesitan cargar al llenar el SingleArtObject ya que son inclusiones al entity operation repository
        /// </summary>
        /// <param name="articuloID"></param>
        public void LoadIncludesSearchedArticle(string articuloID, bool independentPOS = false)
        {
            // SearchForArticleByCodBar and GetArticuloPorCodigoDTO pass null when their lookup
            // found nothing. Returning early avoids a pointless query.
            if (articuloID == null)
                return;
            // Load runs the query only so the article and its elemental relations are tracked in
            // the context. Its result is not kept. independentPOS is passed through to
            // IncludeElementalRelations.
            DC.articulo.IncludeElementalRelations(independentPOS).Where(t => t.codigo == articuloID).Load();
        }

        public codbar SearchForArticleByCodBar(string barra, bool independentPOS = false)
        {
            // Exact barcode match, skipping barcodes whose article is inactive. SingleOrDefault
            // returns null on no match and throws if the same barcode belongs to more than one
            // active row.
            var datacodbar = DC.codbar
                           .Include(t => t.articulo)
                           .Include(t => t.presentacion)
                           .Where(cb => cb.codbarra == barra && !cb.articulo.inactivo)
                           .SingleOrDefault();
            // When no barcode matched, datacodbar is null, and the null articuloID makes
            // LoadIncludesSearchedArticle return at once.
            LoadIncludesSearchedArticle(datacodbar?.articuloID, independentPOS);
            return datacodbar;
        }

        Task<List<FindArticulo_Result>> IArticuloRepository.FindArticuloAsync(string searchText, bool? inactivo,
            bool buscaCodigoExacto, string bodegaID, string grupoID, string marcaID, bool soloArtsConSaldo, string listprecioID, bool lanzadoDesdePedidoOFactura,
            bool lanzadoDesdeUnDocumento, string orderByFields, string articuloRelacionadoID, bool SoloArticulosSinListPrecio, List<int> TagsId,
            bool buscarPorCodigoBarras)
        {
            // Forwards every argument by position, so the two signatures must keep the same
            // parameter order.
            return FindArticulo(searchText, inactivo, buscaCodigoExacto, bodegaID, grupoID,
                marcaID, soloArtsConSaldo, listprecioID, lanzadoDesdePedidoOFactura,
                lanzadoDesdeUnDocumento, orderByFields, articuloRelacionadoID, SoloArticulosSinListPrecio, TagsId, buscarPorCodigoBarras);
        }

        public Task<List<FindArticulo_Result>> FindArticulo(string searchText, bool? inactivo = false,
            bool buscaCodigoExacto = false, string bodegaID = null, string grupoID = null, string marcaID = null, bool soloArtsConSaldo = false, string listprecioID = null, bool lanzadoDesdePedidoOFactura = true,
            bool lanzadoDesdeUnDocumento = false, string orderByFields = null, string articuloRelacionadoID = null, bool SoloArticulosSinListPrecio = false, List<int> TagsId = null,
            bool buscarPorCodigoBarras = false)
        {
            // Only null is rejected. An empty string is allowed and, in the LIKE mode below,
            // becomes "%%", which matches every article.
            if (searchText == null)
                throw new ArgumentException("No se proporcionó el parametro con la información para la búsqueda", nameof(searchText));

            // A related-article search ignores any brand or group filter passed in.
            if (!string.IsNullOrEmpty(articuloRelacionadoID))
            {
                marcaID = null;
                grupoID = null;
            }

            // Every fragment that adds a parameter reads Count before Add, so the value's position
            // equals the N in @pN.
            var parametersSqlQuery = new List<object>();

            var sqlQuery = new StringBuilder();

            // The default SELECT inner-joins precio and listprecio. Only articles with at least
            // one price row appear, and there is one row per price. existencia reads the sart
            // alias defined by the stock join appended next, and falls back to 0 when there is no
            // inventory. nomtag is always null.
            sqlQuery.Append(@"SELECT a.codigo, a.codigo2, a.detalle, pre.listprecioID, listprecio.nombre as nomlistprecio, pre.valor as precio,
                                pre.valormiva as precioPOS,  a.marcaID, marca.nombre as nommarca, ISNULL(sart.cantidad,0) as existencia, 
                                CAST(NULL AS NVARCHAR(MAX)) nomtag FROM articulo a 
                                                    INNER JOIN precio pre On pre.articuloid=a.codigo INNER JOIN listprecio on listprecio.codigo=pre.listprecioID
                				LEFT JOIN marca on marca.codigo=a.marcaID
                              ");

            // Replaces the default SELECT with constant price columns, keeping the
            // FindArticulo_Result column shape. This variant has no precio join, so the price
            // filtering below switches to a NOT IN subquery for it.
            if (SoloArticulosSinListPrecio)
            {
                sqlQuery.Clear();
                sqlQuery.Append(@"SELECT a.codigo, a.codigo2, a.detalle, CAST(null as nvarchar(3)) as listprecioID,
                            CAST('(Sin precio)' AS nvarchar(80)) as nomlistprecio, CAST(0 as numeric(15,2)) as precio, 
                            CAST(0 as numeric(15,2)) as precioPOS,  a.marcaID, marca.nombre as nommarca, ISNULL(sart.cantidad,0) as existencia,  
                                CAST(NULL AS NVARCHAR(MAX)) nomtag
                                   FROM articulo a  LEFT JOIN marca ON marca.codigo=a.marcaID 
                                ");
            }

            // Both branches define the sart alias that the SELECT and soloArtsConSaldo refer to.
            // With a bodega, quantities in itinvent are summed only for that bodega; otherwise
            // they are summed over all bodegas.
            if (bodegaID != null)
            {
                sqlQuery.Append($@" LEFT JOIN (SELECT s.articuloID, SUM(s.cantidad) cantidad FROM dbo.itinvent s
								   WHERE s.bodegaID=@p{parametersSqlQuery.Count}
								   GROUP BY s.articuloID ) sart ON sart.articuloID=a.codigo ");
                parametersSqlQuery.Add(bodegaID);
            }
            else
            {
                sqlQuery.Append(@" LEFT JOIN (SELECT s.articuloID, SUM(s.cantidad) cantidad FROM dbo.itinvent s
								   GROUP BY s.articuloID ) sart ON sart.articuloID=a.codigo ");
            }

            // The related-article branch adds no WHERE. Every later " And ..." fragment therefore
            // extends the ON condition of this INNER JOIN, which filters the rows in the same way
            // a WHERE would.
            if (!string.IsNullOrEmpty(articuloRelacionadoID))
            {
                sqlQuery.Append($@" INNER JOIN articulorelacion ON a.codigo = articulorelacion.articulo2ID
                                            AND articulorelacion.articulo1ID=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(articuloRelacionadoID);
            }
            else if (!buscaCodigoExacto)
            {
                // One parameter is referenced twice, for detalle and codigo, so only one value is
                // added.
                sqlQuery.Append($@" WHERE (a.detalle Like @p{parametersSqlQuery.Count} Or a.codigo Like @p{parametersSqlQuery.Count}) ");
                // Example: "tornillo acero" becomes "%tornillo%acero%", which matches both words
                // in that order with anything between them.
                string palabrabusqueda_ = searchText.Replace(' ', '%');
                parametersSqlQuery.Add($"%{palabrabusqueda_}%");
            }
            else
            {
                // Exact code mode compares codigo with the search text unchanged, with no
                // wildcards.
                sqlQuery.Append($@" WHERE (a.codigo=@p{parametersSqlQuery.Count}) ");
                parametersSqlQuery.Add(searchText);
            }

            // A null inactivo applies no filter on the inactive flag. The default false keeps
            // active articles only.
            if (inactivo.HasValue)
            {
                sqlQuery.Append($@" And a.inactivo = @p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(inactivo.Value);
            }

            if (!SoloArticulosSinListPrecio)
            {
                // Excludes POS price rows (espos = 1). This uses the pre alias, which exists only
                // in the default SELECT, so it is limited to that branch.
                sqlQuery.Append(@" And (pre.espos = 0) ");

                // When called from an order or invoice, the price rows are always narrowed to one
                // list. With no list given, the literal text " - 1" is bound as the list ID, so
                // only price rows whose listprecioID equals that text come back.
                if (lanzadoDesdePedidoOFactura)
                {
                    if (listprecioID != null)
                    {
                        sqlQuery.Append($@" And pre.listprecioID = @p{parametersSqlQuery.Count}
                                     ");
                        parametersSqlQuery.Add(listprecioID);
                    }
                    else
                    {
                        sqlQuery.Append($@"AND pre.listprecioID = @p{parametersSqlQuery.Count}");
                        parametersSqlQuery.Add(" - 1");
                    }
                }
                else if (lanzadoDesdeUnDocumento)
                {
                    // For other documents the list flagged esprebase is used. If no such list
                    // exists, no list filter is added and every non-POS price row of each article
                    // is returned.
                    listprecio listprecioPrebase = UOW.ListPrecioRepo.Get(t => t.esprebase == true);
                    if (listprecioPrebase != null)
                    {
                        sqlQuery.Append($@" And pre.listprecioID = @p{parametersSqlQuery.Count}
                                     ");
                        parametersSqlQuery.Add(listprecioPrebase.codigo);
                    }
                }
                else if (listprecioID != null)
                {
                    // Outside documents, the list filter applies only when a list is given.
                    sqlQuery.Append($@" And pre.listprecioID = @p{parametersSqlQuery.Count}
                                     ");
                    parametersSqlQuery.Add(listprecioID);
                }
            }
            else
            {
                // Keeps articles that have no precio row in the given list. Example: listprecioID
                // "01" returns the articles not priced in list 01.
                sqlQuery.Append($@" AND (a.codigo NOT IN(SELECT articuloID FROM precio WHERE listprecioID=@p{parametersSqlQuery.Count})) ");
                parametersSqlQuery.Add(listprecioID);
            }

            if (marcaID != null)
            {
                sqlQuery.Append($@" And a.marcaID = @p{parametersSqlQuery.Count}
                             ");
                parametersSqlQuery.Add(marcaID);
            }

            if (grupoID != null)
            {
                sqlQuery.Append($@" And a.grupoID = @p{parametersSqlQuery.Count}
                             ");
                parametersSqlQuery.Add(grupoID);
            }

            // Tag IDs are ints and are written into the SQL as literals rather than parameters.
            // Example: [3, 7] becomes IN(3,7), which keeps articles carrying any of those tags.
            if (TagsId?.Count > 0)
            {
                string idtags = string.Join(",", TagsId);
                sqlQuery.Append($@" AND (a.codigo IN(SELECT articuloID FROM articuloarttag WHERE arttagID IN({idtags}) GROUP BY articuloID) ) ");
            }

            if (soloArtsConSaldo)
            {
                // Articles with no inventory rows have a NULL sart.cantidad, and NULL > 0 is not
                // true, so they are dropped along with zero and negative stock.
                sqlQuery.Append(@" And sart.cantidad > 0
                             ");
            }

            if (orderByFields != null)
            {
                // The field list is pasted into the SQL text, so only word characters, dots,
                // whitespace, commas and square brackets pass. Example: "a.detalle DESC, [precio]"
                // is accepted, while anything containing ';', quotes or parentheses throws.
                if (!Regex.IsMatch(orderByFields, @"^[\w\.\s,\[\]]*$"))
                    throw new ArgumentException("Los campos de ordenamiento no son válidos", nameof(orderByFields));
                sqlQuery.Append($"ORDER BY {orderByFields} ");
            }

            // FromSqlRaw binds the array elements in order to @p0, @p1 and so on. The result type
            // must match the column list of whichever SELECT was chosen.
            return DC.Set<FindArticulo_Result>()
                     .FromSqlRaw(sqlQuery.ToString(), parametersSqlQuery.ToArray())
                     .ToListAsync();
        }

        public List<ArticuloBusquedaResult> FindArticuloSimple(string palabrabusqueda, bool buscporPK = false)
        {
            var sqlQuery = new StringBuilder();
            var parametersSqlQuery = new List<object>();

            // A null palabrabusqueda throws here, so the IsNullOrEmpty check below only separates
            // out "". The space replacement also applies to the exact-code branch, so a code with
            // spaces is compared with % in their place.
            palabrabusqueda = palabrabusqueda.Replace(' ', '%');

            // Only active articles are returned. The type filter appended at the end follows the
            // WHERE, so it always applies, including when there is no search text.
            sqlQuery.Append($@"SELECT a.codigo, a.detalle, a.inactivo, a.nombrepres, a.tipo
                                 FROM articulo a WHERE a.inactivo=0
                                ");

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                if (buscporPK)
                {
                    sqlQuery.Append($@" AND a.codigo=@p{parametersSqlQuery.Count} ");
                    parametersSqlQuery.Add(palabrabusqueda);
                }
                else
                {
                    // One %-wrapped value is shared by five LIKE comparisons over codes, detalle
                    // and the provider reference.
                    sqlQuery.Append($@" AND (a.codigo like @p{parametersSqlQuery.Count} or a.detalle like @p{parametersSqlQuery.Count} or a.codigo2 like @p{parametersSqlQuery.Count} or a.refprovee like @p{parametersSqlQuery.Count} or a.codigo3 like @p{parametersSqlQuery.Count}) ");
                    parametersSqlQuery.Add($"%{palabrabusqueda}%");
                }
            }

            //Para el POS solo se admiten los tipos artículo, kit, kitproduccion y servicio
            var tipos = new[] { TiposArticulo.Articulo.Codigo, TiposArticulo.Kit.Codigo, TiposArticulo.KitProduccion.Codigo, TiposArticulo.Servicio.Codigo };
            // The four type codes are written into the SQL as a quoted, comma-separated list such
            // as 'x','y' rather than as parameters.
            var tipostexto = '\'' + string.Join("','", tipos) + '\'';
            sqlQuery.Append($" AND a.tipo IN({tipostexto})");

            return DC.Set<ArticuloBusquedaResult>().FromSqlRaw(sqlQuery.ToString(), parametersSqlQuery.ToArray()).ToList();
        }

        public ArticuloDTO GetArticuloPorCodigoDTO(string articuloID)
        {
            // The brand, group and line names come through navigations in the same query. The
            // articulo entity in the projection is tracked by the context.
            var item = (from a in DC.articulo
                        where a.codigo == articuloID
                        select new ArticuloDTO
                        {
                            articulo = a,
                            nommarca = a.marca.nombre,
                            nomgrupoart = a.grupo.nombre,
                            nomlinea = a.linea.nombre,
                        }).SingleOrDefault();
            // item is null when the code does not exist. The null-conditional then passes null,
            // and the include load is skipped.
            LoadIncludesSearchedArticle(item?.articulo.codigo);
            return item;
        }

        /// <summary>
        /// Busca un Articulo que coincida con la palabra de búsqueda
        /// </summary>
        /// <param name="palabrabusqueda">Palabra a usar para buscar articulo. Si es null buscaria todos los articulos segun los filtros de <paramref name="inactivo"/> y <paramref name="tipoart"/></param>
        /// <param name="docID">Si se envia este parametro se buscaran los articulos del documento con id igual a <paramref name="docID"/></param>
        /// <param name="articuloID">Si se especifica tambien se buscarían los articulos de <paramref name="docID"/></param>
        /// <param name="articulobaseID">si se envía se buscarán  todos los articulos con el mismo articulobaseID</param>
        /// <param name="buscarPorGrupo">indica si la palabra de busqueda se compara pro el campo codigo del articulo o no</param>
        /// <param name="incluirProvartEnBusqueda">Indica si se desea incluir la busqueda por proveedor en las busquedas de articulo mediante listado</param>
        /// <returns>Lista de <see cref="ArticuloResult"/> que continen la información del articulo y otros campos adicionales</returns>
        public List<ArticuloResult> FindArticuloMetodo2Results(string palabrabusqueda = null, bool? inactivo = null,
                                                               string tipoart = null,
                                                               int? docID = null, string articuloID = null,
                                                               string tiposerv = null,
                                                               TablasERP.TablaERP entidadderivada = TablasERP.TablaERP.Articulo,
                                                               int? articulobaseID = null, bool incluirProvartEnBusqueda = true,
                                                               Action<string, int?> SetPresentacionParabusc = null)
        {
            // Returns an empty result when there is nothing to search by: no word, no document and
            // no articuloID while the type is article. articulobaseID is not part of this check.
            if (string.IsNullOrEmpty(palabrabusqueda) && !docID.HasValue && articuloID == null &&
                (tipoart == TiposArticulo.Articulo.Codigo))
            {
                return new List<ArticuloResult>();
            }

            // sql holds the shared prefix and base filters. sqltemp is a fresh copy for each
            // lookup attempt. parametersSqlQuery holds the base filter values, and
            // parametersSqlQueryTemp holds those plus the values of the current attempt.
            var sql = new StringBuilder();
            StringBuilder sqltemp = null;
            var parametersSqlQuery = new List<object>();
            var parametersSqlQueryTemp = new List<object>();

            // WHERE 0=0 lets every filter start with AND. The inner joins to articulobase and
            // tariva drop articles that lack a base or a tax rate.
            sql.Append(@" SELECT 
										 art.codigo,
                                         art.detalle,
                                         art.grupoctasID,
                                         art.grupoID,
                                         art.ccostoID,
                                         art.inactivo,
                                         art.lineaID,
                                         art.marcaID,
                                         art.nombrepres,
                                         art.tarivaID, 
                                         tariv.piva,
                                         art.tipo, 
                                         tariv.nombre as nomtariva,
                                         art.codigo2,
                                         art.codigo3,
                                         art.refprovee,
                                         art.articulobaseID,
                                         artbase.articulobasepadreID,
                                         art.entidadderivada,
                                         art.impoconsumo,
										 gp.nombre as nomgrupo,
										 lin.nombre as nomlinea,
										 mar.nombre as nommarca,
										gc.nombre as nomgrupoctas
                                FROM articulo art INNER JOIN articulobase artbase ON art.articulobaseID=artbase.id
                                                INNER JOIN tariva tariv ON art.tarivaID=tariv.codigo
												LEFT JOIN dbo.grupo gp ON art.grupoID = gp.codigo
												LEFT JOIN dbo.linea lin ON art.lineaID = lin.codigo
												LEFT JOIN dbo.marca mar ON art.marcaID = mar.codigo
												LEFT JOIN dbo.grupoctas gc ON art.grupoctasID = gc.id
                                WHERE 0=0
                                    ");

            // The shared ordering is used by the later search attempts. The articuloID and
            // articulobaseID lookups return without it.
            string orderby = " Order By art.detalle, artbase.articulobasepadreID ";

            if (null != inactivo)
            {
                sql.Append($" AND art.inactivo=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(inactivo);
            }

            if (!string.IsNullOrEmpty(tipoart))
            {
                sql.Append($" AND art.tipo=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(tipoart);
            }

            // The service-type filter applies only when searching services.
            if (tipoart == TiposArticulo.Servicio.Codigo && !string.IsNullOrEmpty(tiposerv))
            {
                sql.Append($" AND art.tiposerv=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(tiposerv);
            }

            // Only Articulo and ArticuloVariante add a filter. Any other value, for example
            // ArticuloMaestro, searches every derived entity. The default Articulo limits results
            // to plain articles.
            if (entidadderivada == TablasERP.TablaERP.ArticuloVariante)
            {
                sql.Append($" AND art.entidadderivada=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(Convert.ToInt32(entidadderivada));
            }
            else if (entidadderivada == TablasERP.TablaERP.Articulo)
            {
                sql.Append($" AND art.entidadderivada=@p{parametersSqlQuery.Count} ");
                parametersSqlQuery.Add(Convert.ToInt32(entidadderivada));
            }

            // Seeds the per-attempt list with the base values, so attempt placeholders continue
            // after them.
            parametersSqlQueryTemp.AddRange(parametersSqlQuery);

            // An articuloID returns the result of this query at once, even when it is empty,
            // ignoring palabrabusqueda and docID.
            if (articuloID != null)
            {
                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                sqltemp.Append($" AND art.codigo=@p{parametersSqlQueryTemp.Count}");
                parametersSqlQueryTemp.Add(articuloID);
                return DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();
            }

            if (articulobaseID != null)
            {
                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                sqltemp.Append($" AND art.articulobaseID=@p{parametersSqlQueryTemp.Count}");
                parametersSqlQueryTemp.Add(articulobaseID);
                return DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();
            }

            // The callback first receives (null, null), so the caller has a reset value whenever
            // no later barcode match supplies an article and presentation.
            SetPresentacionParabusc?.Invoke(null, null);

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // Exact barcode lookup. The composed query runs twice, once for Count and once for
                // SingleOrDefault. Requiring exactly one match means an ambiguous barcode falls
                // through to the code searches.
                var articuloEncontEnCodBar = DC.codbar.Where(cb => cb.codbarra == palabrabusqueda).Select(cb => new
                { id = cb.id, artID = cb.articuloID, presentacionID = cb.presentacionID });

                if (articuloEncontEnCodBar.Count() == 1)
                {
                    var articuloEncontrado = articuloEncontEnCodBar.SingleOrDefault();
                    if (null != articuloEncontrado)
                    {
                        sqltemp = new StringBuilder();
                        sqltemp.Append(sql.ToString());
                        sqltemp.Append($" AND art.codigo = @p{parametersSqlQueryTemp.Count} ");
                        sqltemp.Append(orderby);
                        parametersSqlQueryTemp.Add(articuloEncontrado.artID);
                        // If this returns nothing, the artID value stays in
                        // parametersSqlQueryTemp. The next attempt reads Count again, so its
                        // placeholder skips past the unused value and still lines up.
                        var resultado = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString().ToString(), parametersSqlQueryTemp.ToArray()).ToList();
                        if (resultado.Any())
                        {
                            // The presentation is reported only when the barcode row carries one.
                            // Otherwise the caller keeps the earlier (null, null).
                            if (articuloEncontrado.presentacionID != null && SetPresentacionParabusc != null)
                                SetPresentacionParabusc(articuloEncontrado.artID, articuloEncontrado.presentacionID);
                            return resultado;
                        }
                    }
                }
            }

            // Exact matches are tried in order: codigo, then codigo2, then codigo3. The first
            // non-empty result wins, so a code match hides matches in the other columns.
            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                sqltemp.Append($" AND art.codigo = @p{parametersSqlQueryTemp.Count} ");
                sqltemp.Append(orderby);
                parametersSqlQueryTemp.Add(palabrabusqueda);
                var resultado = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();

                if (resultado.Any())
                {
                    return resultado;
                }

                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                // Resets to the base values before each column attempt, so its single value always
                // binds at the index equal to the number of base parameters.
                parametersSqlQueryTemp.Clear();
                parametersSqlQueryTemp.AddRange(parametersSqlQuery);
                sqltemp.Append($" AND art.codigo2 = @p{parametersSqlQueryTemp.Count} ");
                sqltemp.Append(orderby);
                parametersSqlQueryTemp.Add(palabrabusqueda);
                var resultado1 = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();

                if (resultado1.Any())
                {
                    return resultado1;
                }

                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                parametersSqlQueryTemp.Clear();
                parametersSqlQueryTemp.AddRange(parametersSqlQuery);
                sqltemp.Append($" AND art.codigo3 = @p{parametersSqlQueryTemp.Count} ");
                sqltemp.Append(orderby);
                parametersSqlQueryTemp.Add(palabrabusqueda);
                var resultado2 = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();

                if (resultado2.Any())
                {
                    return resultado2;
                }
            }

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // Broader barcode pass: the word equals the barcode's article ID or appears inside
                // a barcode. As before, it is used only when exactly one barcode row matches.
                var articuloEncontrado = DC.codbar.Where(cb => cb.articuloID == palabrabusqueda || cb.codbarra.Contains(palabrabusqueda)).Select(cb => new
                { id = cb.id, artID = cb.articuloID, presentacionID = cb.presentacionID });

                if (articuloEncontrado.Count() == 1)
                {
                    var artEncontradoCodBar = articuloEncontrado.SingleOrDefault();

                    if (null != artEncontradoCodBar)
                    {
                        //INFO: el codigo de la presentaciones es solo pk en la tabla presentacion not mas por eso las condiciones
                        sqltemp = new StringBuilder();
                        sqltemp.Append(sql.ToString());
                        sqltemp.Append($" AND art.codigo = @p{parametersSqlQueryTemp.Count} ");
                        sqltemp.Append(orderby);
                        parametersSqlQueryTemp.Add(artEncontradoCodBar.artID);
                        var resultado = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString().ToString(), parametersSqlQueryTemp.ToArray()).ToList();

                        if (resultado.Any())
                        {
                            if (artEncontradoCodBar.presentacionID != null && SetPresentacionParabusc != null)
                                SetPresentacionParabusc(artEncontradoCodBar.artID, artEncontradoCodBar.presentacionID);
                            return resultado;
                        }
                    }
                }
            }

            // Exact provider-reference match through provart. A caller can skip this step by
            // passing false.
            if (incluirProvartEnBusqueda && !string.IsNullOrEmpty(palabrabusqueda))
            {
                sqltemp = new StringBuilder();
                sqltemp.Append(sql.ToString());
                sqltemp.Append($" AND EXISTS(SELECT 1 FROM provart pa WHERE pa.articuloID=art.codigo AND pa.refprovee=@p{parametersSqlQueryTemp.Count}) ");
                sqltemp.Append(orderby);
                parametersSqlQueryTemp.Add(palabrabusqueda);
                var resultado = DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString().ToString(), parametersSqlQueryTemp.ToArray()).ToList();
                if (resultado.Any())
                {
                    return resultado;
                }
            }

            // Final fallback: the base filters plus an optional LIKE or tag filter. With no word
            // it returns every article that passes the base filters, narrowed to the document when
            // docID is given.
            sqltemp = new StringBuilder();
            sqltemp.Append(sql.ToString());
            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // The "eti:" prefix is case-insensitive. The text after it, with trailing spaces
                // trimmed, is matched against tag names. Example: "Eti:rojo " becomes "%rojo%",
                // and "eti:" alone becomes "%%", which matches any tagged article.
                if (palabrabusqueda.ToLower().StartsWith("eti:"))
                {
                    sqltemp.Append($"AND EXISTS(SELECT 1 FROM dbo.arttag tag INNER JOIN dbo.articuloarttag tagart on tagart.arttagID = tag.id WHERE tagart.articuloID = art.codigo AND tag.nombre like @p{parametersSqlQueryTemp.Count})");
                    parametersSqlQueryTemp.Add("%" + palabrabusqueda.TrimEnd().Substring(4) + "%");
                }
                else
                {
                    // Same space-to-% rule as the other searches, applied to five columns with one
                    // shared value.
                    palabrabusqueda = palabrabusqueda.Replace(' ', '%');
                    sqltemp.Append($" AND ( art.codigo like @p{parametersSqlQueryTemp.Count} or art.detalle like @p{parametersSqlQueryTemp.Count} or art.codigo2 like @p{parametersSqlQueryTemp.Count} or art.refprovee like @p{parametersSqlQueryTemp.Count} or art.codigo3 like @p{parametersSqlQueryTemp.Count}) ");
                    parametersSqlQueryTemp.Add("%" + palabrabusqueda + "%");
                }
            }

            if (docID != null)
            {
                // el otroscostos==false se debe a que los otros costos no pertenecen a una factura de compra por ejemplo se trata de un item que no tiene costo sino que se asocia un item para un valor de servicio por ejemplo flete
                var artsEnDoc = DC.itart.Where(it => it.documentID == docID && it.otroscostos == false).Select(it => it.articuloID).ToList();
                // Single quotes are doubled inside each code. Example: O'Neil becomes 'O''Neil'. A
                // document with no matching items gives IN(''), so only an article with an empty
                // code could match.
                string articulodoc = '\'' + string.Join("','", artsEnDoc.Select(artDoc => artDoc?.Replace("'", "''"))) + '\'';
                sqltemp.Append($" AND art.codigo IN({articulodoc}) ");
            }

            sqltemp.Append(orderby);

            return DC.Set<ArticuloResult>().FromSqlRaw(sqltemp.ToString(), parametersSqlQueryTemp.ToArray()).ToList();
        }

        Task<List<FindArticulo_Result>> IArticuloRepository.FindArticuloForServiceOrderAsync(string searchText,
            long? inventalmacenID, bool soloArtsConInventDisponible)
        {
            return FindArticuloForServiceOrder(searchText, inventalmacenID, soloArtsConInventDisponible);
        }

        public Task<List<FindArticulo_Result>> FindArticuloForServiceOrder(string searchText, long? inventalmacenID = null, bool soloArtsConInventDisponible = false)
        {

            // A null search text is rejected with ArgumentException before any work starts.
            if (searchText == null)
                throw new ArgumentException("No se proporcionó la palabra de búsqueda", nameof(searchText));

            Func<List<FindArticulo_Result>> busqueda = null;
            return Task.Factory.StartNew(busqueda);
        }

        /// <summary>
        /// Calcula el precio de venta del artículo o producción. 
        /// En caso de maestros o variantes, devuelve el precio base, si este existe. 
        /// Si no existe, devuelve el precio de la variante como tal.
        /// </summary>
        /// <param name="articuloID"></param>
        /// <param name="_ListaPrecioID"></param>
        /// <param name="_Presentacion"></param>
        /// <returns></returns>
        public decimal GetSalesPrice(string articuloID, bool listaPos, string _ListaPrecioID, object _Presentacion, string vendedorID, decimal cantidad = 0M, string articulomaestroID = null)
        {
            int? presentacionID = null;
            // Single throws if the article code does not exist, before any price work is done.
            string nombrepresart = UOW.ArticuloRepo.GetQuery().Where(art => art.codigo == articuloID).Select(art => art.nombrepres).Single();
            // All presentations of the article are loaded once and then filtered in memory by
            // name.
            List<presentacion> presentacionesArt = UOW.PresentacionRepo.GetQuery().Where(pres => pres.articuloID == articuloID).ToList();
            // Resolves the presentation argument to an ID. A non-empty string different from the
            // article's own nombrepres is looked up by name, and the first match's id is used
            // (null if none). A boxed int is used as is. null, "", the article's own name or any
            // other type means no presentation. Example: article unit "UND" with "CAJA" looks up
            // CAJA; "UND" gives null.
            if (_Presentacion is string && !string.IsNullOrEmpty(Convert.ToString(_Presentacion)) && !Equals(_Presentacion, nombrepresart))
            {
                presentacionID = presentacionesArt
                .Where(pres => object.Equals(pres.nombrepres, _Presentacion)).FirstOrDefault()?.id;
            }
            else if (_Presentacion is int?)
            {
                presentacionID = (int?)_Presentacion;
            }
            return GetSalesPrice(articuloID, listaPos, _ListaPrecioID, presentacionID, vendedorID, cantidad, articulomaestroID);
        }

        public decimal GetSalesPrice(string articuloID, bool listaPos, string ListaPrecioID, int? presentacionID, string vendedorID, decimal cantidad = 0M, string articulomaestroID = null)
        {
            decimal PrecioVenta = 0;
            //Info:Se obtienen todos los preciosart , esto se hace porque si no pregunta por el espos del articulo  mandando false no me trae nada
            List<precio> precios = UOW.PrecioRepo.GetQuery().Include(t => t.listprecio)
                                            .Where(pre => pre.espos == false && (string.Equals(pre.articuloID, articuloID) || string.Equals(pre.articuloID, articulomaestroID))).ToList();

            if (precios.Any())
            {
                var preciosFiltered = precios.Select(p => p);

                // No presentation keeps only rows without one, that is, base-unit prices.
                // Otherwise only rows for that exact presentation are kept.
                if (!presentacionID.HasValue)
                    preciosFiltered = preciosFiltered.Where(p => !p.presentacionID.HasValue);
                else
                    preciosFiltered = preciosFiltered.Where(p => p.presentacionID.Equals(presentacionID));

                // A price is produced only if the article itself has a row in the requested list.
                // Without such a row the result stays 0 and the master fallback below is not
                // reached.
                var preciosFiltered1 = preciosFiltered.Where(p => p.articuloID == articuloID && p.listprecioID == ListaPrecioID);
                var pre = preciosFiltered1.FirstOrDefault();
                if (pre != null)
                {
                    // The fallback row is the article's price in the list named by this list's
                    // listpresustID, within the same presentation filter.
                    var prepresust = preciosFiltered.Where(ps => ps.articuloID == articuloID && ps.listprecioID == pre.listprecio.listpresustID).FirstOrDefault();

                    // listaPos picks valormiva; otherwise valor is used. A zero value is replaced
                    // by the substitute list's value when that row exists.
                    PrecioVenta = Convert.ToDecimal(listaPos ? pre.valormiva : pre.valor);
                    if (PrecioVenta == 0 && prepresust != null)
                    {
                        PrecioVenta = Convert.ToDecimal(listaPos ? prepresust.valormiva : prepresust.valor);
                    }

                    if (!string.IsNullOrEmpty(vendedorID))
                    {
                        // Applies the seller's percentage factor. Example: price 1000 with factor
                        // 0.05 gives 1050. A zero price stays zero.
                        PrecioVenta *= 1 + UOW.TerceroRepo.GetFactorPrecioPorcenVendedorParaVenta(vendedorID);
                    }
                    // Still zero after the seller step: the master's price from a list flagged
                    // esprebase is used. The seller factor is not applied to this fallback price.
                    if (PrecioVenta == 0 && !string.IsNullOrEmpty(articulomaestroID))
                    {
                        var preciosFiltered2 = preciosFiltered.Where(p => p.articuloID == articulomaestroID & p.listprecio.esprebase);
                        pre = preciosFiltered2.FirstOrDefault();
                        if (pre != null)
                            PrecioVenta = Convert.ToDecimal(listaPos ? pre.valormiva : pre.valor);
                    }
                }
            }
            return PrecioVenta;
        }

        public decimal GetCantEmbalaje(articulo art, decimal cantidad)
        {
            // Uses the first presentation flagged esembalaje. art.presentaciones must already be
            // loaded.
            var presentacionembalaje = art.presentaciones.Where(p => p.esembalaje).FirstOrDefault();
            if (presentacionembalaje != null && (decimal)presentacionembalaje.factor != 0)
            {
                // Example: 48 units with a packing factor of 12 gives 4 packages. The method
                // returns 0 when there is no packing presentation or its factor is 0.
                return cantidad / presentacionembalaje.factor;
            }

            return 0;
        }

        /// <summary>
        /// NO USAR, SE DEJO PARA LA PARTE WEB  Y DE ESO HACE MUCHO QUE NO SE USA
        /// Obtiene la cantidad del saldo del artículo. Si es una variante, le suma la del artículo base.
        /// </summary>
        /// <param name="art"></param>
        /// <param name="bodegaID"></param>
        /// <returns></returns>
        public decimal GetSaldoLocal(articulo art, string bodegaID)
        {
            return GetSaldoLocal(art.codigo, bodegaID);
        }

        /// <summary>
        /// Actualiza el saldo de un artículo en itinvent en bodegaID
        /// </summary>
        /// <param name="newBalance">Nueva cantidad calculada con el saldo del cliente (servidor)</param>
        /// <param name="artID">Código del artículo</param>
        /// <param name="bodegaID"></param>
        /// <returns></returns>
        public Task<bool> UpdateCantidadSaldoArt(decimal newBalance, string artID, string bodegaID)
        {
            return UpdateCantidadSaldoArt(newBalance, artID, bodegaID);
        }

        /// <summary>
        /// NO USAR, SE DEJO PARA LA PARTE WEB  Y DE ESO HACE MUCHO QUE NO SE USA
        /// Obtiene la cantidad del saldo del artículo. Si es una variante, le suma la del artículo base.
        /// </summary>
        /// <param name="articuloID"></param>
        /// <param name="bodegaID"></param>
        /// <returns></returns>
        public decimal GetSaldoLocal(string articuloID, string bodegaID)
        {
            return 0;
        }


        public decimal GetSaldoBodegaPrincipal(articulo art, string bodegaID)
        {
            return GetSaldoBodegaPrincipal(art.codigo, bodegaID);
        }

        public decimal GetSaldoBodegaPrincipal(string artID, string bodegaID)
        {
            return 0;
        }

        public List<SaldosArt_Result> GetSaldosArt(string articuloID = null, string bodegaID = null)
        {
            return null;
        }

        public int? GetPresentacionIdArticulo(string articuloID, string nombrePresArticulo, string nombrePresentacionParaObtenerId)
        {
            int? presentacionID = null;
            // Returns null when the requested name is empty or equals the article's own
            // presentation name, which means the base unit. Otherwise it returns the id of the
            // first presentation of that article with the name, or null if there is none.
            if (!string.IsNullOrEmpty(nombrePresentacionParaObtenerId) & nombrePresentacionParaObtenerId != nombrePresArticulo)
            {
                presentacionID = DC.presentacion.Where(pres => pres.articuloID == articuloID & pres.nombrepres == nombrePresentacionParaObtenerId).FirstOrDefault()?.id;
            }

            return presentacionID;
        }

        #region Impoconsumo
        public void ActualizarImpoconsumo(int docID)
        {
            var grouparticulos = DC.itart.Where(it => it.documentID == docID).GroupBy(it => it.articuloID);
            // Per article in the document, the unit value is sum(vrico) / sum(cantidad), or 0 when
            // the quantities add up to 0. Example: lines (vrico 300, qty 2) and (100, 2) give 400
            // / 4 = 100. ToList materializes the groups before the loop, so the updates do not run
            // while the grouping query is still being read.
            foreach (var g in grouparticulos.Select(g => new { articuloID = g.Key, sumVrIco = g.Sum(it => it.vrico), sumCantidad = g.Sum(it => it.cantidad), VrIcouni = g.Sum(it => it.cantidad) != 0 ? g.Sum(it => it.vrico) / g.Sum(it => it.cantidad) : 0 }).ToList())
            {
                // Only positive unit values are written. Articles whose value is 0 or negative
                // keep their stored impoconsumo.
                if (g.VrIcouni > 0)
                {
                    // The {0}/{1} placeholders are sent as parameters. The update runs at once,
                    // outside any SaveChanges, and tracked articulo entities are not refreshed
                    // with the new value.
                    DC.Database.ExecuteSqlRaw("Update dbo.articulo SET impoconsumo = {0} WHERE codigo={1}", g.VrIcouni, g.articuloID);
                }
            }
        }
        #endregion


        #region Variantes y maestros
        public List<articulobase> GetArticulosBaseVariantes(articulo artmaestro)
        {
            List<articulobase> artbase = null;
            // Only a master gets its variant bases, meaning the bases whose parent is the master's
            // base.
            if (artmaestro.entidadderivada == (int)TablasERP.TablaERP.ArticuloMaestro)
            {
                artbase = DC.articulobase.Where(a => a.articulobasepadreID == artmaestro.articulobaseID).ToList();
            }
            else
            {
                artbase = DC.articulobase.Where(a => a.id == 0).ToList();
            }
            return artbase;
        }


        /// <summary>
        /// Variantes (artículos cuyo artículo base es hijo del artículo base del maestro) de un artículo maestro.
        /// </summary>
        public List<VariantsArticle_Result> GetVariantsArticle(string articuloID)
        {
            // Only the base ID is read. An unknown code returns an empty list without a second
            // query.
            var maestro = DC.articulo.Where(a => a.codigo == articuloID).Select(a => new { a.articulobaseID }).SingleOrDefault();
            if (maestro == null)
                return new List<VariantsArticle_Result>();
            // Variants are articles whose base has the given article's base as its parent, ordered
            // by code.
            return DC.articulo
                .Where(a => a.articulobase.articulobasepadreID == maestro.articulobaseID)
                .OrderBy(a => a.codigo)
                .Select(a => new VariantsArticle_Result { articuloID = a.codigo, nombre = a.nombre, articulobaseID = a.articulobaseID })
                .ToList();
        }

        /// <summary>
        /// Obtiene el articulo base que represneta a la variante predeterminada en los documentos comerciales cuando se selecciona un maestro
        /// </summary>
        /// <returns>el articulo base que represneta la variante predeterminada</returns>
        public Z.EntityFramework.Plus.QueryFutureValue<articulobase> GetArticulosBaseVariantePredeterminadoFutureValue()
        {
            // FutureValue defers the query. It runs, batched with any other pending Future queries
            // on the same context, when its value is first read.
            var artbase = DC.articulobase.Where(t => t.id == 0).FutureValue();

            return artbase;
        }

        /// <summary>
        /// Mutates and returns the same instance, without adding anything to the context. codigo
        /// and detalle must be set first, because the new base copies the code and takes the first
        /// 60 characters of detalle as nombrebusqueda. entidadderivada is written both to the
        /// article and to the base's relacioninstanciatipo.
        /// </summary>
        private articulo GetNuevoArticulo(articulo articuloNuevo, string tipo, TiposArticuloArticuloBase.TipoArticuloArticuloBase tipoarticulobase, TablasERP.TablaERP entidadderivada)
        {
            articuloNuevo.tipo = tipo;
            articuloNuevo.entidadderivada = (int)entidadderivada;
            var artbase = new articulobase {
                tipoproducto = (int)tipoarticulobase,
                relacioninstanciatipo = (int)entidadderivada,
            };
            articuloNuevo.articulobase = artbase;
            artbase.codigo = articuloNuevo.codigo;
            artbase.nombrebusqueda = StringHelper.Left(articuloNuevo.detalle, 60);
            return articuloNuevo;
        }

        public articulo GetNewArticle(articulo articulonuevo)
        {
            // Preset for a plain article: article type, article base kind and entity Articulo.
            return GetNuevoArticulo(articulonuevo, TiposArticulo.Articulo.Codigo, TiposArticuloArticuloBase.TipoArticuloArticuloBase.Articulo, TablasERP.TablaERP.Articulo);
        }

        public articulo GetNewMasterArticle(articulo articulonuevo)
        {
            // Same as a plain article except the entity is ArticuloMaestro, which makes the new
            // article a master.
            return GetNuevoArticulo(articulonuevo, TiposArticulo.Articulo.Codigo, TiposArticuloArticuloBase.TipoArticuloArticuloBase.Articulo, TablasERP.TablaERP.ArticuloMaestro);
        }

        public articulo GetNewService(articulo articulonuevo)
        {
            // Preset for a service: service type and service base kind, with entity Articulo.
            return GetNuevoArticulo(articulonuevo, TiposArticulo.Servicio.Codigo, TiposArticuloArticuloBase.TipoArticuloArticuloBase.Servicio, TablasERP.TablaERP.Articulo);
        }

        public void ConvertirArticuloEnMaestro(articulo articuloorigen)
        {
            // A base is required. The articulobase navigation must also be loaded, because the
            // next line writes through it.
            if (articuloorigen.articulobaseID == null)
                throw new ApplicationException("El articulo " + articuloorigen.codigo + " no tiene relacionado un articulobase");
            // A master sits at the top of the hierarchy, so any parent link is cleared.
            articuloorigen.articulobase.articulobasepadreID = null;

            articuloorigen.entidadderivada = (int)TablasERP.TablaERP.ArticuloMaestro;
            articuloorigen.articulobase.relacioninstanciatipo = (int)TablasERP.TablaERP.ArticuloMaestro;
            // SaveChanges writes every pending change in the context, not only this article.
            DC.SaveChanges();
        }

        public void ConvertirArticuloEnVariante(articulo articuloorigen, articulo articulomaestro)
        {
            if (articuloorigen.articulobaseID == null)
                throw new ApplicationException("El articulo " + articuloorigen.codigo + " no tiene relacionado un articulobase");

            // Links the article's base under the master's base and records the master's code in
            // productoID.
            articuloorigen.articulobase.articulobasepadreID = articulomaestro.articulobaseID;
            articuloorigen.productoID = articulomaestro.codigo;

            articuloorigen.entidadderivada = (int)TablasERP.TablaERP.ArticuloVariante;
            articuloorigen.articulobase.relacioninstanciatipo = (int)TablasERP.TablaERP.ArticuloVariante;


            // Loads the article's prices and reloads each one from the database. Any unsaved edits
            // are discarded before the rows are removed.
            DC.Entry(articuloorigen).Collection(t => t.precios).Load();
            foreach (var precio in articuloorigen.precios)
            {
                DC.Entry(precio).Reload();
            }
            // Removal iterates over a copy, so marking rows deleted cannot change the collection
            // being enumerated.
            foreach (var precio in articuloorigen.precios.ToList())
            {
                UOW.PrecioRepo.Remove(precio);
            }
            
            // The variant gets copies of the master's price rows with both values set to 0.
            // articulomaestro.precios must be loaded by the caller.
            foreach (var precio in articulomaestro.precios)
            {
                var precioclon = precio.Clone();
                precioclon.valor = 0;
                precioclon.valormiva = 0;
                articuloorigen.precios.Add(precioclon);
            }

            BulkSaveChanges(false);
        }

        public void Duplicar(articulo articuloorigen, string codigonuevo)
        {
            // True when the source is a master. The copy is then turned into a variant whose base
            // has the source's base as its parent.
            var esvariante = articuloorigen.entidadderivada == (int)TablasERP.TablaERP.ArticuloMaestro;

            // Prices are reloaded from the database so the copies start from stored values rather
            // than unsaved edits.
            DC.Entry(articuloorigen).Collection(t => t.precios).Load();
            foreach (var precio in articuloorigen.precios)
            {
                DC.Entry(precio).Reload();
            }

            var articuloclon = articuloorigen.Clone();
            var articulobaseclon = articuloorigen.articulobase.Clone();
            var preciosClon = articuloorigen.precios.Clone().ToList();

            // Resetting the base's id lets the cloned base be inserted as a new row instead of
            // pointing at the source's key.
            articulobaseclon.id = 0;

            articuloclon.codigo = codigonuevo;
            articuloclon.articulobase = articulobaseclon;
            articuloclon.precios = preciosClon;
            articuloclon.articulobase.codigo = codigonuevo;
            // Each copied price gets id 0 so it is inserted as a new row, and its values are
            // zeroed, so the duplicate starts without prices.
            foreach (var precio in articuloclon.precios)
            {
                precio.id = 0;
                precio.valor = 0;
                precio.valormiva = 0;
            }

            // The clone is tracked from here on, so the variant fields set after Add are still
            // included in BulkSaveChanges.
            Add(articuloclon);

            if (esvariante)
            {
                articuloclon.entidadderivada = (int)TablasERP.TablaERP.ArticuloVariante;
                // The cast requires the source to have an articulobaseID. A null value throws
                // here.
                articuloclon.articulobase.articulobasepadreID = (int)articuloorigen.articulobaseID;
                articuloclon.articulobase.relacioninstanciatipo = (int)TablasERP.TablaERP.ArticuloVariante;
            }
            BulkSaveChanges(false);
        }


        #endregion

        /// <summary>
        /// Returns the union of article codes matching any dimension given. Example: brand M1 gives
        /// {A, B} and group G1 gives {B, C}, so the result is {A, B, C}. A null or empty list skips
        /// that dimension, and with none given the set is empty. The HashSet removes duplicates.
        /// </summary>
        public async Task<HashSet<string>> GetArticuloIdsByDimensions(List<string> proveedorIds = null, List<string> marcaIds = null, List<string> grupoIds = null, List<string> lineaIds = null)
        {
            var articuloFiltroIds = new HashSet<string>();

            QueryFutureEnumerable<string> articuloIdsByMarcaFuture = null;
            QueryFutureEnumerable<string> articuloIdsByGrupoFuture = null;
            QueryFutureEnumerable<string> articuloIdsByLineaFuture = null;

            if (proveedorIds?.Count > 0)
            {
                // Provider IDs are sent as one comma-joined string and split in SQL by
                // fnSplitTable, so an ID that contains a comma is split into two values.
                string ids = string.Join(",", proveedorIds.ToArray());

                // Purchase history is limited to the current enterprise, while provart links are
                // not. UNION ALL can repeat codes, which the HashSet collapses.
                var articuloConCompraEnProveedor = await (from it in DC.Set<ArticuloFKField>().FromSqlRaw(@"SELECT DISTINCT articuloID FROM dbo.arthistocompra it
                            WHERE it.ProveedorID IN(SELECT pvalor FROM dbo.fnSplitTable(@p0,','))
                            AND it.empresaID=@p1
                            UNION ALL
                            Select pa.articuloID From dbo.provart pa WHERE pa.proveedorID IN(SELECT pvalor FROM dbo.fnSplitTable(@p0,','))", ids, DC.CurrentTransactionEnterpriseID)
                                             select it).ToListAsync();
                foreach (var item in articuloConCompraEnProveedor)
                {
                    articuloFiltroIds.Add(item.articuloID);
                }
            }

            if (marcaIds?.Count > 0)
            {
                // The brand, group and line queries are only registered as Future queries here.
                // They are sent together as one batch when the first of them is read.
                articuloIdsByMarcaFuture = (from a in DC.articulo
                                            where marcaIds.Contains(a.marcaID)
                                            select a.codigo).Future();
            }

            if (grupoIds?.Count > 0)
            {
                articuloIdsByGrupoFuture = (from a in DC.articulo
                                            where grupoIds.Contains(a.grupoID)
                                            select a.codigo).Future();
            }

            if (lineaIds?.Count > 0)
            {
                articuloIdsByLineaFuture = (from a in DC.articulo
                                            where lineaIds.Contains(a.lineaID)
                                            select a.codigo).Future();
            }

            // The first ToListAsync on a future runs all pending futures in one round trip. The
            // later reads use results already fetched.
            if (articuloIdsByMarcaFuture is not null)
            {
                foreach (var item in await articuloIdsByMarcaFuture.ToListAsync())
                {
                    articuloFiltroIds.Add(item);
                }
            }
            if (articuloIdsByGrupoFuture is not null)
            {
                foreach (var item in await articuloIdsByGrupoFuture.ToListAsync())
                {
                    articuloFiltroIds.Add(item);
                }
            }
            if (articuloIdsByLineaFuture is not null)
            {
                foreach (var item in await articuloIdsByLineaFuture.ToListAsync())
                    articuloFiltroIds.Add(item);
            }


            return articuloFiltroIds;
        }

        /// <summary>
        /// Synchronous twin of GetArticuloIdsByDimensions with the same union rules and SQL.
        /// Changes to one should be mirrored in the other.
        /// </summary>
        public HashSet<string> GetArticuloIdsByDimensionsSynchrono(List<string> proveedorIds = null, List<string> marcaIds = null, List<string> grupoIds = null, List<string> lineaIds = null)
        {
            var articuloFiltroIds = new HashSet<string>();

            QueryFutureEnumerable<string> articuloIdsByMarcaFuture = null;
            QueryFutureEnumerable<string> articuloIdsByGrupoFuture = null;
            QueryFutureEnumerable<string> articuloIdsByLineaFuture = null;

            if (proveedorIds?.Count > 0)
            {
                string ids = string.Join(",", proveedorIds.ToArray());

                var articuloConCompraEnProveedor = ( from it in DC.Set<ArticuloFKField>().FromSqlRaw(@"SELECT DISTINCT articuloID FROM dbo.arthistocompra it
                            WHERE it.ProveedorID IN(SELECT pvalor FROM dbo.fnSplitTable(@p0,','))
                            AND it.empresaID=@p1
                            UNION ALL
                            Select pa.articuloID From dbo.provart pa WHERE pa.proveedorID IN(SELECT pvalor FROM dbo.fnSplitTable(@p0,','))", ids, DC.CurrentTransactionEnterpriseID)
                                             select it).ToList();
                foreach (var item in articuloConCompraEnProveedor)
                {
                    articuloFiltroIds.Add(item.articuloID);
                }
            }

            if (marcaIds?.Count > 0)
            {
                articuloIdsByMarcaFuture = (from a in DC.articulo
                                            where marcaIds.Contains(a.marcaID)
                                            select a.codigo).Future();
            }

            if (grupoIds?.Count > 0)
            {
                articuloIdsByGrupoFuture = (from a in DC.articulo
                                            where grupoIds.Contains(a.grupoID)
                                            select a.codigo).Future();
            }

            if (lineaIds?.Count > 0)
            {
                articuloIdsByLineaFuture = (from a in DC.articulo
                                            where lineaIds.Contains(a.lineaID)
                                            select a.codigo).Future();
            }

            if (articuloIdsByMarcaFuture is not null)
            {
                foreach (var item in articuloIdsByMarcaFuture.ToList())
                {
                    articuloFiltroIds.Add(Convert.ToString(item));
                }
            }
            if (articuloIdsByGrupoFuture is not null)
            {
                foreach (var item in articuloIdsByGrupoFuture.ToList())
                {
                    articuloFiltroIds.Add(Convert.ToString(item));
                }
            }
            if (articuloIdsByLineaFuture is not null)
            {
                foreach (var item in articuloIdsByLineaFuture.ToList())
                    articuloFiltroIds.Add(Convert.ToString(item));
            }


            return articuloFiltroIds;
        }

        #region Cody barras
        /// <summary>
        /// Metodo para encontrar un un articulo por medio de un codigo de barra
        /// </summary>
        /// <param name="codbar"></param>
        /// <returns></returns>
        public Task<List<FindArticuloByCodbar_Result>> GetIdArtByCodbarAsync(string codbar)
        {
            var parametersSqlQuery = new List<object>();

            var sqlQuery = new StringBuilder();

            // The join to articulo drops barcodes whose article row does not exist. Unlike
            // SearchForArticleByCodBar, inactive articles are kept, and every matching row is
            // returned.
            sqlQuery.Append($@"
                        SELECT
                            articuloID
                        FROM
                            codbar c
                        INNER JOIN articulo a ON a.codigo = c.articuloID
                        WHERE c.codbarra = @p{parametersSqlQuery.Count}
                             ");

            parametersSqlQuery.Add(codbar);

            return DC.Set<FindArticuloByCodbar_Result>()
                     .FromSqlRaw(sqlQuery.ToString(), parametersSqlQuery.ToArray())
                     .ToListAsync();
        }
        #endregion

        public List<SaldosArtBod_Result> SaldosBodega(string articuloID, string BodegasID = null, DateTime pPeriodo = default, string areadatosID = null)
        {
            // With no period, balances run up to today. Otherwise they run up to the date
            // FechaUltimoDia returns for the given period.
            DateTime dSearchDateHasta = DateTime.Now.Date;

            if (pPeriodo != default)
            {
                dSearchDateHasta = pPeriodo.FechaUltimoDia();
            }
            // areadatosID and the bodega filter are passed straight through, scoped to the current
            // enterprise ID.
            return DC.GetSaldosArtBod(dSearchDateHasta,
                                                          articuloID, BodegasID,
                                                          areadatosID,
                                                          DC.CurrentTransactionStrEnterpriseID)
                                                          .ToList();
        }

        /// <summary>
        /// Saldo de un artículo en una bodega hasta un período
        /// </summary>
        /// <param name="articuloID"></param>
        /// <param name="BodegasID"></param>
        /// <param name="Periodo"></param>
        /// <returns></returns>
        public decimal Saldo(string articuloID, string BodegasID = null, DateTime Periodo = default)
        {
            // Adds up the per-row balances, for example across several bodegas, into one quantity.
            // It returns 0 when there are no rows.
            var saldodata = SaldosBodega(articuloID, BodegasID, Periodo);
            if (saldodata == null || !saldodata.Any())
            {
                return 0;
            }
            return saldodata.Sum(s => s.SaldoCant) ?? 0;
        }
        /// <summary>
        /// Saldos de los artículos inventariables por una bodega hasta la fecha dada.
        /// </summary>
        /// <param name="bodegaID">bodega a consultar los saldos de los artículos</param>
        /// <param name="fechahasta">fecha hasta la cual se calculan los saldos</param>
        /// <returns></returns>
        public List<SaldosArt_V> GetSaldosArt(string bodegaID, DateTime fechahasta)
        {
            // The values bind by position to @p0 (enterprise), @p1 (date) and @p2 (bodega), so
            // their order must follow the procedure's parameter order.
            return DC.Set<SaldosArt_V>().FromSqlRaw("EXEC dbo.spSaldosArt @p0,@p1,@p2", DC.CurrentTransactionStrEnterpriseID, fechahasta, bodegaID).ToList();
        }
        /// <summary>
        /// Saldo de los articulos hasta un período teniendo como composición los kits o de los artículos para qeu fabriquen.
        /// </summary>
        /// <param name="articuloID"></param>
        /// <param name="BodegasID"></param>
        /// <param name="areadatosID"></param>
        /// <param name="empresaID"></param>
        /// <returns></returns>
        public List<SaldosArtKitProdResult> GetSaldosArtKitProd(DateTime Fecha, string articuloID = null, string BodegaID = null, string areadatosID = null, string empresaID = null)
        {
            // Maps each balance row. A null SaldoCant becomes 0, and cant is its absolute value,
            // so -5 gives 5 and 3 gives 3. agregar always starts false.
            return DC.GetSaldosArtKitProd(Fecha, articuloID, BodegaID, areadatosID, DC.CurrentTransactionStrEnterpriseID).ToList().Select(q => new SaldosArtKitProdResult { articuloID = q.articuloID, kitID = q.kitid, nomarticulo = q.nomarticulo, nomkit = q.nomkit, saldocant = q.SaldoCant ?? 0, agregar = false, cant = (q.SaldoCant ?? 0) * ((q.SaldoCant ?? 0) < 0 ? -1 : 1) }).ToList();
        }
    }
}
