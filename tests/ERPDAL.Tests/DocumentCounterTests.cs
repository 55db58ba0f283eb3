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
                documento Doc(tipodoc td, string numero, int empresa = 9) => new documento { tipo = td.codigo, tipodoc = td, numero = numero, fecha = new DateTime(2035, 6, 1), empresaID = empresa };
                var pendiente1 = Doc(fv, "1"); pendiente1.estadofe = TipoEstadoFE.PendienteEnviar; pendiente1.imputado = true;
                var pendiente2 = Doc(fv, "2"); pendiente2.estadofe = TipoEstadoFE.PendienteEnviar; pendiente2.imputado = true;
                var anulada = Doc(fv, "3"); anulada.estadofe = TipoEstadoFE.PendienteEnviar; anulada.imputado = true; anulada.anulado = true;
                var otraEmpresa = Doc(fv, "4", empresa: 10); otraEmpresa.estadofe = TipoEstadoFE.PendienteEnviar; otraEmpresa.imputado = true;
                var sinVerificar = Doc(rc, "5"); sinVerificar.docpago = 500; sinVerificar.vrdoc = 100;
                var verificado = Doc(rc, "6"); verificado.docpago = 500; verificado.vrdoc = 100; verificado.estado = EstadoDocumento.Verificado;
                uow.DocumentoRepo.Add(new[] { pendiente1, pendiente2, anulada, otraEmpresa, sinVerificar, verificado });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.CurrentTransactionEnterpriseID = 9;
                Assert.Equal(2, await uow.DocumentoRepo.GetConteoProcesosElectronicosPendientes());
                Assert.Equal(1, await uow.DocumentoRepo.GetUnverifiedCashReceiptCount(new DateTime(2035, 1, 1), null));
            }
        }
    }
}
