/*
 * Builds the list of sales orders shown for approval. One LINQ query joins each document with its
 * type, client, seller, optional customer record, optional city and an optional related document.
 * It then applies optional state and id filters. Each order is projected with its item lines,
 * which are looked up against articles, base articles and price lists. After the query runs, a
 * pass in memory fills the numeric order number, the item count and the default selection flag.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Api.Results;
using ERP.Entities.Extended;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Threading.Tasks;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        #region Metodos para Objetos PedidosVendedor
        /// <summary>
        /// clasedocs feeds Contains, which EF turns into an IN list of document classes.
        /// estadoFludoc and docsID are optional: an empty estadoFludoc or a null docsID skips that
        /// filter, while an empty docsID collection keeps no rows.
        /// </summary>
        public async Task<List<PedidoVentaAprobaResult>> GetDocumentosPedidosAprobaLstAsync(
            DateTime fechaini,
            DateTime fechafin,
            IEnumerable<string> clasedocs,
            string estadoFludoc,
            IEnumerable<int> docsID)
        {
            // The range is widened to whole days and compared against logfecreo, the creation
            // timestamp, not fecha. fechaini drops to 00:00:00 and fechafin rises to 23:59:59 of
            // the same day, so a fechafin of 10:30 still takes orders created that evening.
            fechaini = new DateTime(fechaini.Year, fechaini.Month, fechaini.Day, 0, 00, 00);
            fechafin = new DateTime(fechafin.Year, fechafin.Month, fechafin.Day, 23, 59, 59);

            // Annulled documents are excluded both as orders and as related documents. The tercero
            // and seller joins are inner, so an order whose terceroID1 or vendedorID has no
            // tercero row is left out. Customer and city are left joins and may be null. An order
            // referenced through docrela1ID by two non-annulled documents appears twice, once per
            // related document.
            var q = (from d in DC.documento
                     where !d.anulado && d.logfecreo >= fechaini && d.logfecreo <= fechafin
                     join td in DC.tipodoc on d.tipo equals td.codigo
                     where clasedocs.Contains(td.clasedoc)
                     join docRela in DC.documento.Where(dr => !dr.anulado) on d.id equals docRela.docrela1ID into gdocrela
                     from docrela in gdocrela.DefaultIfEmpty()
                     join t in DC.tercero on d.terceroID1 equals t.id
                     join v in DC.tercero on d.vendedorID equals v.id
                     join c in DC.cliente on t.id equals c.id into gCliente
                     from cliente in gCliente.DefaultIfEmpty()
                     join ciu in DC.ciudad on t.ciudadID equals ciu.codigo into gCiudad
                     from ciudad in gCiudad.DefaultIfEmpty()
                     select new { d, td, docrela, t, v, c = cliente, ciu = ciudad });

            // This is string.Contains, not equality. estadoFludoc may hold several codes in one
            // string, and a document matches when its code occurs inside it.
            if (!string.IsNullOrEmpty(estadoFludoc))
                q = q.Where(x => estadoFludoc.Contains(x.d.estadofludoc));

            if (docsID != null)
                q = q.Where(x => docsID.Contains(x.d.id));

            q = q.OrderByDescending(x => x.d.logfecreo);

            // The projection runs on the server. estado shows "Pendiente" for AprobadoCompleto and
            // SegmentacionCompleta and the raw code otherwise. Itarts is a nested list per order
            // built with left joins, so an item whose article, base variant or price list is
            // missing still appears with those fields null.
            var results = await q
                .Select(x =>
                    new PedidoVentaAprobaResult
                    {
                        sel = false,
                        apropedcomer = x.d.apropedcomer,
                        documentID = x.d.id,
                        estado = x.d.estadofludoc == EstadosFludoc.AprobadoCompleto.Codigo ||
                                    x.d.estadofludoc == EstadosFludoc.SegmentacionCompleta.Codigo ? "Pendiente" : x.d.estadofludoc,
                        fechaestado = x.d.fechaestado,
                        estadofludoc = x.d.estadofludoc,
                        tipo = x.d.tipo,
                        numero = x.d.numero,
                        ClaseDoc = x.td.clasedoc,
                        docrela1ID = x.docrela != null ? x.docrela.tipo + "-" + x.docrela.numero : null,
                        fecha = x.d.fecha,
                        logfecreo = x.d.logfecreo,
                        versionfila = x.d.versionfila,
                        nomvende = x.v.nombrecompleto,
                        nombrecompleto = x.t.id + " - " + x.t.nombrecompleto,
                        terceroID = x.t.id,
                        terceroinactivo = x.t.inactivo,
                        vriva = x.d.vriva,
                        vrsubtotal = x.d.vrsubtotal,
                        vrtotal = x.d.vrtotal,
                        nomciu = x.ciu != null ? x.ciu.nombre : null,
                        ciudadID = x.ciu != null ? x.t.ciudadID : null,
                        observac = x.d.observac,
                        observac2 = x.d.observac2,
                        msjreqaprobcomer = x.d.msjreqaprobcomer,
                        impresiones = x.d.numimpre,
                        bodegaID = x.d.bodegaID,
                        estadoproceso = x.d.estadoproceso,
                        nomzona = x.c != null && x.c.zona != null ? x.c.zona.nombre : null,
                        Itarts = x.d.itarts.GroupJoin(DC.articulo,
                            it => it.articuloID,
                            art => art.codigo,
                            (it, gArt) => new { it, gArt })
                            .SelectMany(s => s.gArt.DefaultIfEmpty(),
                                (s, art) => new { s.it, art })
                            .GroupJoin(DC.articulobase,
                                s => s.it.articulobasevarianteID,
                                ab => ab.id,
                                (s, gAb) => new { s.it, s.art, gAb })
                            .SelectMany(s => s.gAb.DefaultIfEmpty(),
                                (s, ab) => new { s.it, s.art, ab })
                            .GroupJoin(DC.listprecio,
                                s => s.it.listprecioID,
                                lp => lp.codigo,
                                (s, gLp) => new
                                {
                                    s.it,
                                    s.art,
                                    s.ab,
                                    gLp
                                })
                            .SelectMany(s => s.gLp.DefaultIfEmpty(),
                                (s, lp) => new ItPedidoVentaAprobaResult
                            {
                                id = s.it.id,
                                tipoit = s.it.tipoit,
                                articuloID = s.it.articuloID,
                                articulobasevarianteID = s.it.articulobasevarianteID,
                                nomarticulobasevariante = s.ab != null ? s.ab.nombrebusqueda : null,
                                documentID = s.it.documentID,
                                cantidadpres = s.it.cantidadpres,
                                presentacion = s.it.presentacion,
                                articulo = s.art != null ? s.art.detalle : null,
                                ubicacion = s.art != null ? s.art.ubica : null,
                                peso = s.art != null ? s.art.peso : null,
                                vrunit = s.it.vrunit,
                                vrprecio = s.it.vrprecio,
                                vrtotal = s.it.vrtotal,
                                pdto = s.it.pdto,
                                pdto1 = s.it.pdto1,
                                pdto2 = s.it.pdto2,
                                pdto3 = s.it.pdto3,
                                Nomlistaprecio = s.it.listprecio.nombre,
                                pdtoe = s.it.pdtoe,
                                especial = s.it.especial,
                                orden = s.it.orden,
                                cantidadsugerida = s.it.cantidadsugerida,
                                cajas = s.it.cajas,
                                undsueltas = s.it.undsueltas,
                                anexo2articulo = s.art != null ? s.art.anexo2 : null
                            }).ToList()
                    }).ToListAsync();


            // These values are set in memory after the query. Convert.ToInt32 returns 0 for a null
            // numero and throws FormatException for a non-numeric one.
            foreach (var r in results)
            {
                r.numeroint = Convert.ToInt32(r.numero);
                r.nitarts = r.Itarts.Count;

                // Never-printed orders (impresiones == 0) are preselected only when listing orders
                // in the PedidoAFactura state. Every other row keeps sel = false.
                if (estadoFludoc == EstadosFludoc.PedidoAFactura.Codigo)
                {
                    if (r.impresiones == 0)
                        r.sel = true;
                }
            }
            return results;
        }

        #endregion
    }
}
