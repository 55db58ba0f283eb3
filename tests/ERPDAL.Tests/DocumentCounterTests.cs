/*
 * Checks the dashboard, cash and order-approval counters of the document repository. Each test
 * seeds documents that differ in one property at a time, such as company, annulment, verification,
 * sync state, creation day or city. The expected count then shows which property a counter filters
 * on. Company-scoped counters are called after CurrentTransactionEnterpriseID is set.
 */
using ERP.Constants;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class DocumentCounterTests
    {
        private readonly DalHost _host;

        public DocumentCounterTests(DalHost host) => _host = host;

        [Fact]
        public async Task DashboardCounters_CountPendingElectronicInvoicesAndUnverifiedReceipts()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                var fv = new tipodoc { codigo = "CFV", nombre = "Factura electrónica", clasedoc = ClasesComprobante.FacturaDeVenta.Codigo, eselectronica = true };
                var rc = new tipodoc { codigo = "CRC", nombre = "Recibo", clasedoc = ClasesComprobante.ReciboDeCaja.Codigo };
                // Every document is dated 1 June 2035 and belongs to company 9 unless another
                // company is passed.
                documento Doc(tipodoc td, string numero, int empresa = 9) => new documento { tipo = td.codigo, tipodoc = td, numero = numero, fecha = new DateTime(2035, 6, 1), empresaID = empresa };
                var pendiente1 = Doc(fv, "1"); pendiente1.estadofe = TipoEstadoFE.PendienteEnviar; pendiente1.imputado = true;
                var pendiente2 = Doc(fv, "2"); pendiente2.estadofe = TipoEstadoFE.PendienteEnviar; pendiente2.imputado = true;
                var anulada = Doc(fv, "3"); anulada.estadofe = TipoEstadoFE.PendienteEnviar; anulada.imputado = true; anulada.anulado = true;
                // Same pending state as the first two, but in company 10.
                var otraEmpresa = Doc(fv, "4", empresa: 10); otraEmpresa.estadofe = TipoEstadoFE.PendienteEnviar; otraEmpresa.imputado = true;
                // Both receipts carry the same docpago and vrdoc, so only their estado tells them
                // apart.
                var sinVerificar = Doc(rc, "5"); sinVerificar.docpago = 500; sinVerificar.vrdoc = 100;
                var verificado = Doc(rc, "6"); verificado.docpago = 500; verificado.vrdoc = 100; verificado.estado = EstadoDocumento.Verificado;
                uow.DocumentoRepo.Add(new[] { pendiente1, pendiente2, anulada, otraEmpresa, sinVerificar, verificado });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.CurrentTransactionEnterpriseID = 9;
                // The pending electronic invoices of company 9 are the first two. The annulled one
                // and the company 10 one are not counted.
                Assert.Equal(2, await uow.DocumentoRepo.GetConteoProcesosElectronicosPendientes());
                // Counting from 1 January 2035 with no end date, only the receipt not in the
                // Verificado state counts.
                Assert.Equal(1, await uow.DocumentoRepo.GetUnverifiedCashReceiptCount(new DateTime(2035, 1, 1), null));
            }
        }

        [Fact]
        public async Task CashChecks_CountTheUninventoriedEntriesAndTheReceiptsStillToReview()
        {
            const int empresa = 86;
            using var uow = _host.NewUnitOfWork();
            var dev = new tipodoc { codigo = "INI-DV", clasedoc = ClasesComprobante.DevolucionesEnVenta.Codigo };
            var fv = new tipodoc { codigo = "INI-FV", clasedoc = ClasesComprobante.FacturaDeVenta.Codigo };
            var rc = new tipodoc { codigo = "INI-RC", clasedoc = ClasesComprobante.ReciboDeCaja.Codigo };
            var rcAlmacen = new tipodoc { codigo = "INI-RCA", clasedoc = ClasesComprobante.ReciboDeCaja.Codigo };
            // Builds a document of company 86 numbered 1, dated and created on the given January
            // day. By default it is synchronised and not inventoried.
            documento D(tipodoc td, int empresaID = empresa, bool inventariado = false, bool sincronizado = true, int dia = 5)
                => new documento { tipo = td.codigo, tipodoc = td, numero = "1", fecha = new DateTime(2063, 1, dia), empresaID = empresaID, inventariado = inventariado, sincronizado = sincronizado, logfecreo = new DateTime(2063, 1, dia) };
            var anuladoSinRevisar = D(rc); anuladoSinRevisar.anulado = true;
            var anuladoRevisado = D(rc); anuladoRevisado.anulado = true; anuladoRevisado.revisado = true;
            var recibido = D(rc, sincronizado: false); recibido.estadofludoc = EstadosFludoc.RecibidoEnServidor.Codigo;
            // Seeds three returns of company 86 (one inventoried), a sale, a return of company 87,
            // and six receipts, one of them of the INI-RCA type.
            uow.DocumentoRepo.Add(new[]
            {
                D(dev), D(dev), D(dev, inventariado: true), D(fv), D(dev, empresaID: 87),
                D(rc, sincronizado: false), anuladoSinRevisar, anuladoRevisado, recibido, D(rcAlmacen, sincronizado: false), D(rc, sincronizado: false, dia: 20)
            });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            Assert.Equal(2, await uow.DocumentoRepo.getCountDocInicial(false)); // entries of the company not yet in stock
            // With true, the same counter gives 1.
            Assert.Equal(1, await uow.DocumentoRepo.getCountDocInicial(true));
            // unsynchronised or annulled-unreviewed receipts created before the date, less those received on the server and those of the store's type
            Assert.Equal(2, await uow.DocumentoRepo.GetCountFirstCartera(new DateTime(2063, 1, 10), "INI-RCA"));
        }

        [Fact]
        public async Task SalesOrderApproval_TakesTheOpenItemsOfThePeriodInTheApprovalCities()
        {
            using var uow = _host.NewUnitOfWork();
            // The settings select approval by date and city and name APR-C1 as the approval city.
            uow.paramconfigRepo.Add(new[]
            {
                new paramconfig { id = "nomFormaAprobacion", valor = "PorFechaYCiudad" },
                new paramconfig { id = "autoaprobarOrdenCiudades", valor = "<string>APR-C1</string>" }
            });
            uow.DC.AddRange(new ciudad { codigo = "APR-C1", nombre = "Cali" }, new ciudad { codigo = "APR-C2", nombre = "Pasto" });
            uow.TerceroRepo.Add(new[] { new tercero { id = "APR-CLI", nombrecompleto = "Cliente" }, new tercero { id = "APR-SUC", nombrecompleto = "Sucursal" } });
            var ab = new articulobase { codigo = "APR-AB" };
            uow.ArticuloRepo.Add(new articulo { codigo = "APR-ART", nombre = "Café", codigobase = "APR-AB", articulobase = ab });
            var pv = new tipodoc { codigo = "APR-PED", clasedoc = ClasesComprobante.Pedido.Codigo };
            // Builds an order for the client in the given city, dated the 10th of the given month,
            // with one article line per porRecibir amount.
            documento Pedido(string ciudad, int mes, params decimal[] porRecibir)
            {
                var d = new documento { tipo = pv.codigo, tipodoc = pv, numero = "1", fecha = new DateTime(2064, mes, 10), terceroID = "APR-CLI", terceroSucID = "APR-SUC", ciudadID = ciudad };
                foreach (var p in porRecibir)
                    d.itarts.Add(new itart { articuloID = "APR-ART", porrecibir = p });
                return d;
            }
            // The Cali order has one open line (3) and one closed line (0). The Pasto order is in
            // a city not on the list, and the April order falls outside February.
            var enCali = Pedido("APR-C1", 2, 3m, 0m);
            var enPasto = Pedido("APR-C2", 2, 1m);
            var otroMes = Pedido("APR-C1", 4, 1m);
            uow.DocumentoRepo.Add(new[] { enCali, enPasto, otroMes });
            uow.Save();

            // Called with no document id, for 1 February to 1 March, in state COM.
            var items = await uow.DocumentoRepo.GetCountPedidos(null, pv.clasedoc, new DateTime(2064, 2, 1), new DateTime(2064, 3, 1), new[] { EstadoDocumento.COM }, false, false);
            Assert.Single(items);                                 // the item still to receive of the order in Cali
            // Restricting to the Pasto order gives nothing, since its city isn't on the approval
            // list.
            Assert.Empty(await uow.DocumentoRepo.GetCountPedidos(enPasto.id, pv.clasedoc, new DateTime(2064, 2, 1), new DateTime(2064, 3, 1), new[] { EstadoDocumento.COM }, false, false));
        }
    }
}
