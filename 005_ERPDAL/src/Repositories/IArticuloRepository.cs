/*
 * Declares the articulo data-access contract on top of the generic IRepository<articulo>:
 * asynchronous article searches, sales-price lookups, GetCantEmbalaje, per-bodega balance reads,
 * an asynchronous balance update, variant listing and barcode lookup.
 */
using Fennetix.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    public interface IArticuloRepository : IRepository<articulo>
    {
        /// <summary>
        /// Every parameter except searchText is optional; inactivo is a nullable bool defaulting to
        /// false, and TagsId defaults to null rather than an empty list.
        /// </summary>
        Task<List<FindArticulo_Result>> FindArticuloAsync(string searchText, bool? inactivo = false, bool buscaCodigoExacto = false, string bodegaID = null, string grupoID = null, string marcaID = null, bool soloArtsConSaldo = false, string listprecioID = null, bool lanzadoDesdePedidoOFactura = true, bool lanzadoDesdeUnDocumento = false, string orderByFields = null, string articuloRelacionadoID = null, bool SoloArticulosSinListPrecio = false, List<int> TagsId = null, bool buscarPorCodigoBarras = false);
        Task<List<FindArticulo_Result>> FindArticuloForServiceOrderAsync(string searchText, long? inventalmacenID = null, bool soloArtsConInventDisponible = false);
        /// <summary>
        /// The two overloads differ only in how the presentation is passed, as object or as int?. A
        /// literal null binds to the int? overload, since int? converts to object but not the other
        /// way.
        /// </summary>
        decimal GetSalesPrice(string articuloID, bool listaPos, string listaPrecioID, object presentacion, string vendedorID, decimal cantidad = 0, string articulomaestroID = null);
        decimal GetSalesPrice(string articuloID, bool listaPos, string listaPrecioID, int? presentacionID, string vendedorID, decimal cantidad = 0, string articulomaestroID = null);
        /// <summary>
        /// Método para obtener la cantidad efectiva, a partir de la cantidad y su presentación cobrada
        /// </summary>
        /// <param name="art"></param>
        /// <param name="cantidad"></param>
        /// <returns></returns>
        decimal GetCantEmbalaje(articulo art, decimal cantidad);

        /// <summary>
        /// Each overload takes either a loaded articulo or its id; GetSaldoBodegaPrincipal follows
        /// the same pattern.
        /// </summary>
        decimal GetSaldoLocal(articulo art, string bodegaID);
        decimal GetSaldoLocal(string articuloID, string bodegaID);
        List<SaldosArt_Result> GetSaldosArt(string articuloID = null, string bodegaID = null);
        decimal GetSaldoBodegaPrincipal(articulo art, string bodegaID);
        decimal GetSaldoBodegaPrincipal(string artID, string bodegaID);
        Task<bool> UpdateCantidadSaldoArt(decimal newBalance, string artID, string bodegaID);
        List<VariantsArticle_Result> GetVariantsArticle(string articuloID);
        Task<List<FindArticuloByCodbar_Result>> GetIdArtByCodbarAsync(string codbar);
    }
}
