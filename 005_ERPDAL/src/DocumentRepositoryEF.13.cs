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
            var claseDocsInventored = ClasesComprobante.Coleccion.Where(cc => cc.incrinv).Select(cc => cc.codigo).ToArray();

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
        public async Task<int> GetCountFirstCartera(DateTime fechaIni, string tipodocpredetlegalizaRCEnAlmacen)
        {

            var listDocRecCag = (from d in DC.documento
                                 join td in this.DC.tipodoc on d.tipo equals td.codigo
                                 where td.clasedoc == ClasesComprobante.ReciboDeCaja.Codigo
                                 && d.logfecreo < fechaIni
                                 && ((d.anulado == true && d.revisado == false) || d.sincronizado == false)
                                 && d.estadofludoc != EstadosFludoc.RecibidoEnServidor.Codigo
                                 select d);


            if (!String.IsNullOrEmpty(tipodocpredetlegalizaRCEnAlmacen))
            {
                listDocRecCag = listDocRecCag.Where(q => q.tipo != tipodocpredetlegalizaRCEnAlmacen);
            }
            return await listDocRecCag.CountAsync();
        }
        public async Task<List<PedidoVentaAprobaResult>> GetCountPedidos(int? documentoID, string clasedoc, DateTime fechaini, DateTime fechafin, EstadoDocumento[] estados, bool filtraEstadoANivelItart, bool validarItartsConOrdenCompra)
        {
            List<string> autoaprobarOrdenCiudades = App.SettingsGlobal.autoaprobarOrdenCiudades.Split(',').ToList();
            bool filtrarCiudad = false;
            if (!string.IsNullOrEmpty(App.SettingsGlobal.ciudadpredetorddeFactura))
            {
                filtrarCiudad = true;
            }
            var items = await (from i in DC.itart
                         join d in this.DC.documento on i.documentoID equals d.id
                         join td in DC.tipodoc on d.tipo equals td.codigo
                         join ter in DC.tercero on d.terceroID equals ter.id
                         join t in DC.tercero on d.terceroSucID equals t.id
                         join a in DC.articulo on i.codigo equals a.codigo
                         join ab in DC.articulobase on a.codigobase equals ab.codigo
                         join c in DC.ciudad on d.ciudadID equals c.id
                         select new { c, i, d, td, ter, t, a, ab }).ToListAsync();

            if (documentoID != null)
            {
                items = items.Where(de => de.d.id == (int)documentoID).ToList();
            }

            if (DocumentoApp.nomFormaAprobacion == App.formaAprobacion.PorCiudad)
            {
                items = items.Where(d => autoaprobarOrdenCiudades.Contains(d.d.ciudadID)).ToList();
            }
            else if (DocumentoApp.nomFormaAprobacion == App.formaAprobacion.PorFechaYCiudad)
            {
                items = items.Where(d => d.d.fecha >= fechaini && d.d.fecha < fechafin).ToList();
                items = items.Where(d => (d.i.porrecibir + d.i.pendiente) > 0).ToList();

                items = items.OrderBy(d => d.d.fecha).ToList();
                if (App.SettingsGlobal.ordenaYmuestraPorItart)
                {
                    items = items.OrderBy(d => d.i.orden).ToList();
                    items = items.OrderBy(d => d.d.fecha).ToList();
                }

                if (filtrarCiudad)
                    items = items.Where(d => App.SettingsGlobal.ciudadpredetorddeFactura.Contains(d.d.ciudadID)).ToList();
                else
                    items = items.Where(d => App.SettingsGlobal.autoaprobarOrdenCiudades.Contains(d.d.ciudadID)).ToList();
            }

            if (!ConfiguracionAppWindows.considerarCantidad20 && App.SettingsGlobal.documentoautaproveval && (App.SettingsGlobal.documentoaproveval || (App.SettingsGlobal.documentoprecentapro && !DControl.checkPermiso(DControl.getPermisoByStr("aprobar pedidos"), App.Global.USU.id)) || (!App.SettingsGlobal.documentoprecentapro && !App.SettingsGlobal.documentoaproveval)))
            {
                if (filtraEstadoANivelItart)
                {
                    items = items.Where(i => estados.Contains((EstadoDocumento)i.i.estado)).ToList();
                }

                if (validarItartsConOrdenCompra)
                {
                    items = items.Where(i => App.SettingsGlobal.ordenarPassNormalValidateOrdenCompra ? false : (!App.SettingsGlobal.ordenarPassNormalValidateOrdenCompra && i.d.forma.ToUpper().Contains("ORDEN DE COMPRA"))).ToList();
                }
            }
            return MappingHelper<PedidoVentaAprobaResult>.TransformMappingList(items);
        }
        #endregion
        #endregion
    }
}
