/*
 * Supplies counts and lists used to validate cash receipts and invoicing. Two methods return plain
 * counts from documento joined to tipodoc. GetCountPedidos loads order items and narrows them in
 * memory, using settings read from paramconfig through UOW, then maps them to
 * PedidoVentaAprobaResult.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.EntityFrameworkCore;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Constants;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {
        #region Validar caja Rec, Egr, Cart
        public async Task<int> getCountDocInicial(bool inventariado)
        {
            //Se filtran las clases de documento que se inventarían (ej. Recibo, Egreso)
            var claseDocsInventored = ClasesComprobante.Coleccion.Where(cc => cc.incrinv).Select(cc => cc.Codigo).ToArray();

            /// inventariado: si es recibo/egreso true es compra/venta false
            /// enterpriseid: empresa logueada
            var docs = (await (from d in this.DC.documento
                               join td in this.DC.tipodoc on d.tipo equals td.codigo
                               where claseDocsInventored.Contains(td.clasedoc)
                               && d.inventariado == inventariado
                               && d.empresaID == DC.CurrentTransactionEnterpriseID //filtro por la empresa
                               select d).CountAsync());
            return docs;
        }
        #region Validar Facturar
        /// <summary>
        /// Counts cash receipts (ReciboDeCaja) created before fechaIni that are either annulled but
        /// not reviewed, or not yet synchronized. Receipts already in state RecibidoEnServidor are
        /// excluded.
        /// </summary>
        public async Task<int> GetCountFirstCartera(DateTime fechaIni, string tipodocpredetlegalizaRCEnAlmacen)
        {

            var listDocRecCag = (from d in DC.documento
                                 join td in this.DC.tipodoc on d.tipo equals td.codigo
                                 where td.clasedoc == ClasesComprobante.ReciboDeCaja.Codigo
                                 && d.logfecreo < fechaIni
                                 && ((d.anulado == true && d.revisado == false) || d.sincronizado == false)
                                 && d.estadofludoc != EstadosFludoc.RecibidoEnServidor.Codigo
                                 select d);


            // A null or empty tipodocpredetlegalizaRCEnAlmacen counts every type; otherwise that
            // type is left out.
            if (!String.IsNullOrEmpty(tipodocpredetlegalizaRCEnAlmacen))
            {
                listDocRecCag = listDocRecCag.Where(q => q.tipo != tipodocpredetlegalizaRCEnAlmacen);
            }
            return await listDocRecCag.CountAsync();
        }
        public async Task<List<PedidoVentaAprobaResult>> GetCountPedidos(int? documentoID, string clasedoc, DateTime fechaini, DateTime fechafin, EstadoDocumento[] estados, bool filtraEstadoANivelItart, bool validarItartsConOrdenCompra)
        {
            // los ajustes de la aplicación se leen de paramconfig (id = nombre del ajuste, valor serializado en XML)
            var SettingsGlobal = UOW.paramconfigRepo.GetParamconfigResult(new string[0]);
            // Ajuste yields "" when the setting is absent or deserializes to null. AjusteSi yields
            // false when the setting is absent.
            string Ajuste(string id) => SettingsGlobal.TryGetValue(id, out var valor) ? XmlSerialization.Deserialize<string>(valor) ?? "" : "";
            bool AjusteSi(string id) => SettingsGlobal.TryGetValue(id, out var valor) && XmlSerialization.Deserialize<bool>(valor);
            // leídos una vez, no por cada ítem de los filtros
            string ciudadesAutoaprobar = Ajuste("autoaprobarOrdenCiudades"), ciudadpredetorddeFactura = Ajuste("ciudadpredetorddeFactura");
            bool ordenarPassNormalValidateOrdenCompra = AjusteSi("ordenarPassNormalValidateOrdenCompra");
            // When the setting is absent, this list holds one empty string, so the PorCiudad
            // filter keeps only documents whose ciudadID is "".
            List<string> autoaprobarOrdenCiudades = ciudadesAutoaprobar.Split(',').ToList();
            bool filtrarCiudad = false;
            if (!string.IsNullOrEmpty(ciudadpredetorddeFactura))
            {
                filtrarCiudad = true;
            }
            // Inner joins drop any item whose document, type, tercero, branch tercero, article,
            // base article or city is missing. All matching rows are loaded, and every filter
            // below runs in memory on that list.
            var items = await (from i in DC.itart
                         join d in this.DC.documento on i.documentID equals d.id
                         join td in DC.tipodoc on d.tipo equals td.codigo
                         join ter in DC.tercero on d.terceroID equals ter.id
                         join t in DC.tercero on d.terceroSucID equals t.id
                         join a in DC.articulo on i.articuloID equals a.codigo
                         join ab in DC.articulobase on a.codigobase equals ab.codigo
                         join c in DC.ciudad on d.ciudadID equals c.codigo
                         select new { c, i, d, td, ter, t, a, ab }).ToListAsync();

            if (documentoID != null)
            {
                items = items.Where(de => de.d.id == (int)documentoID).ToList();
            }

            // PorCiudad keeps only cities in the comma list. PorFechaYCiudad keeps items dated in
            // [fechaini, fechafin) with a positive porrecibir + pendiente, then filters by city.
            // Any other value applies no city or date filter.
            if (Ajuste("nomFormaAprobacion") == "PorCiudad")
            {
                items = items.Where(d => autoaprobarOrdenCiudades.Contains(d.d.ciudadID)).ToList();
            }
            else if (Ajuste("nomFormaAprobacion") == "PorFechaYCiudad")
            {
                items = items.Where(d => d.d.fecha >= fechaini && d.d.fecha < fechafin).ToList();
                items = items.Where(d => (d.i.porrecibir + d.i.pendiente) > 0).ToList();

                items = items.OrderBy(d => d.d.fecha).ToList();
                if (AjusteSi("ordenaYmuestraPorItart"))
                {
                    // LINQ ordering is stable, so sorting by orden and then by fecha leaves items
                    // ordered by fecha, with ties kept in orden order.
                    items = items.OrderBy(d => d.i.orden).ToList();
                    items = items.OrderBy(d => d.d.fecha).ToList();
                }

                // Both branches use string.Contains on the raw setting text, so a ciudadID matches
                // when it occurs as a substring; for example, '05' matches inside '05001,08001'.
                if (filtrarCiudad)
                    items = items.Where(d => ciudadpredetorddeFactura.Contains(d.d.ciudadID)).ToList();
                else
                    items = items.Where(d => ciudadesAutoaprobar.Contains(d.d.ciudadID)).ToList();
            }

            // The estado and purchase-order filters apply only when considerarCantidad20 is off
            // and documentoautaproveval is on. In addition, one of these must hold:
            // documentoaproveval is on; documentoprecentapro is on and the user lacks the "aprobar
            // pedidos" view permission; or both of those settings are off.
            if (!AjusteSi("considerarCantidad20") && AjusteSi("documentoautaproveval") && (AjusteSi("documentoaproveval") || (AjusteSi("documentoprecentapro") && !UOW.PermisoRepo.TienePermisoVer("aprobar pedidos")) || (!AjusteSi("documentoprecentapro") && !AjusteSi("documentoaproveval"))))
            {
                if (filtraEstadoANivelItart)
                {
                    items = items.Where(i => estados.Contains((EstadoDocumento)i.i.estado)).ToList();
                }

                if (validarItartsConOrdenCompra)
                {
                    // With ordenarPassNormalValidateOrdenCompra on, this removes every item. With
                    // it off, only items whose document forma contains "ORDEN DE COMPRA", in any
                    // letter case, remain.
                    items = items.Where(i => ordenarPassNormalValidateOrdenCompra ? false : (!ordenarPassNormalValidateOrdenCompra && i.d.forma.ToUpper().Contains("ORDEN DE COMPRA"))).ToList();
                }
            }
            return MappingHelper<PedidoVentaAprobaResult>.TransformMappingList(items);
        }
        #endregion
        #endregion
    }
}
