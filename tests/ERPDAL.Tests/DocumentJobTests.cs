/*
 * Tests of the document repository's list, counter, verification, queue and processing queries.
 * Each test builds documents through the shared Doc helper, saves them, and checks which ones a
 * query returns and which joined values it fills in, such as client, company or cost-centre names.
 * Rows are told apart by type-code prefixes and, for company-scoped queries, by a company id set
 * as CurrentTransactionEnterpriseID before the call. Where rows of other tests could also match,
 * the assertions are narrowed to the ids seeded here.
 */
using ERP.Constants;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class DocumentJobTests
    {
        private readonly DalHost _host;

        public DocumentJobTests(DalHost host) => _host = host;

        /// <summary>
        /// Sets both the type code and the tipodoc navigation, so a new type is saved together with
        /// the documents that use it.
        /// </summary>
        private static documento Doc(tipodoc td, string numero, int empresa, DateTime fecha) => new documento { tipo = td.codigo, tipodoc = td, numero = numero, fecha = fecha, empresaID = empresa };

        [Fact]
        public async Task DocumentDtos_AreFilteredByDateClassAndClient()
        {
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "DTO-FV", clasedoc = "FV" };
            var rc = new tipodoc { codigo = "DTO-RC", clasedoc = "RC" };
            uow.TerceroRepo.Add(new tercero { id = "DTO-C1", nombrecompleto = "Cliente Uno" });
            // d1 is the only document with both terceroID1 and terceroID set, and the only one
            // with a total.
            var d1 = Doc(fv, "1", 1, new DateTime(2038, 4, 2)); d1.terceroID1 = "DTO-C1"; d1.terceroID = "DTO-C1"; d1.vrtotal = 80m;
            var d2 = Doc(fv, "2", 1, new DateTime(2038, 4, 3)); d2.terceroID1 = "DTO-C2";
            var d3 = Doc(rc, "3", 1, new DateTime(2038, 4, 3)); d3.terceroID1 = "DTO-C1";
            var d4 = Doc(fv, "4", 1, new DateTime(2038, 5, 9)); d4.terceroID1 = "DTO-C1";
            uow.DocumentoRepo.Add(new[] { d1, d2, d3, d4 });
            uow.Save();

            // For April and class FV, d3 is a receipt and d4 is dated May, which leaves 1 and 2.
            var abril = await uow.DocumentoRepo.GetDocumentDTOs(new DateTime(2038, 4, 1), new DateTime(2038, 4, 30), claseDocs: new[] { "FV" });
            Assert.Equal(new[] { "1", "2" }, abril.Select(d => d.numero).OrderBy(n => n));
            // By type code and client DTO-C1, only d1 is left. Its class, the client's name and
            // its vrtotal come back.
            var delCliente = Assert.Single(await uow.DocumentoRepo.GetDocumentDTOs(new DateTime(2038, 4, 1), new DateTime(2038, 4, 30), tipodocIDs: new[] { "DTO-FV" }, clienteID: "DTO-C1"));
            Assert.Equal(("FV", "Cliente Uno", 80m), (delCliente.clasedoc, delCliente.nomcliente, delCliente.vrtotal));
        }

        [Fact]
        public void DashboardCounters_CountUnpostedUnverifiedAndEmptyInvoices()
        {
            const int empresa = 77;
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "TAB-FV", clasedoc = TiposClaseComprobante.FacturaDeVenta.Codigo };
            var conItems = Doc(fv, "1", empresa, new DateTime(2038, 6, 1)); conItems.sincronizado = true; conItems.imputado = true;
            conItems.itarts.Add(new itart { articuloID = "TAB-A", cantidad = 1 });
            var vacia = Doc(fv, "2", empresa, new DateTime(2038, 6, 1)); vacia.sincronizado = true;                      // not posted, no items
            // Received on the server and imputado, but never marked sincronizado.
            var recibida = Doc(fv, "3", empresa, new DateTime(2038, 6, 1)); recibida.estadofludoc = EstadosFludoc.RecibidoEnServidor.Codigo; recibida.imputado = true;
            var anulada = Doc(fv, "4", empresa, new DateTime(2038, 6, 1)); anulada.sincronizado = true; anulada.anulado = true;
            uow.CuentaRepo.Add(new cuenta { codigo = "TAB-2205", nombre = "Proveedores", reqteracum = true });
            var rc = Doc(fv, "5", empresa, new DateTime(2038, 6, 2)); rc.sincronizado = true; rc.imputado = true;
            rc.itarts.Add(new itart { articuloID = "TAB-A", cantidad = 1 });
            rc.itcontabs.Add(new itcontab { cuentaID = "TAB-2205", credito = 10m, empresaID = empresa });                   // without third party
            // This debit names a third party, so it isn't counted.
            rc.itcontabs.Add(new itcontab { cuentaID = "TAB-2205", debito = 10m, terceroID = "X", empresaID = empresa });
            uow.DocumentoRepo.Add(new[] { conItems, vacia, recibida, anulada, rc });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // Each of these counters returns 1 for the five documents of company 77.
            Assert.Equal(1, uow.DocumentoRepo.GetConteoNoImputados());
            Assert.Equal(1, uow.DocumentoRepo.GetConteoFacturasNoVerificados());
            Assert.Equal(1, uow.DocumentoRepo.GetConteoNoVerificados());
            Assert.Equal(1, uow.DocumentoRepo.GetFacturasSinItems());
            // The one line counted is the credit on TAB-2205, whose account has reqteracum set,
            // because that line has no terceroID.
            Assert.Equal(1, uow.DocumentoRepo.GetCuentasSinTercero());
        }

        [Fact]
        public async Task SalesOrders_PendingApprovalAreListedWithTheirOpenItems()
        {
            using var uow = _host.NewUnitOfWork();
            var pv = new tipodoc { codigo = "APR-PV", clasedoc = "PV" };
            // Builds an order in state COM, with estadolocal holding that state's numeric value.
            documento Pedido(string numero) { var d = Doc(pv, numero, 1, new DateTime(2039, 1, 5)); d.estado = EstadoDocumento.COM; d.estadolocal = (short)EstadoDocumento.COM.Valor; return d; }
            // p1 has one line still to deliver (3) and one delivered (0); p2 has no lines at all.
            var p1 = Pedido("1"); p1.itarts.Add(new itart { articuloID = "APR-A", pendentregar = 3 }); p1.itarts.Add(new itart { articuloID = "APR-B", pendentregar = 0 });
            var p2 = Pedido("2");
            var aprobado = Pedido("3"); aprobado.aprobado = true;
            var anulado = Pedido("4"); anulado.anulado = true;
            uow.DocumentoRepo.Add(new[] { p1, p2, aprobado, anulado });
            uow.Save();

            using var otra = _host.NewUnitOfWork();
            // Read through a second unit of work. The approved and annulled orders are left out,
            // while p2 is listed even without open lines.
            var pendientes = await otra.DocumentoRepo.GetSalesOrderByStateResults(new DateTime(2039, 1, 1), new DateTime(2039, 1, 31), "PV", new[] { EstadoDocumento.COM });
            Assert.Equal(new[] { "1", "2" }, pendientes.Select(p => p.numero).OrderBy(n => n));
            // With item-level state filtering off and documentoID set, only p1 comes back.
            Assert.Equal(p1.id, (await otra.DocumentoRepo.GetSalesOrderByStateResults(new DateTime(2039, 1, 1), new DateTime(2039, 1, 31), "PV", new[] { EstadoDocumento.COM }, filtraEstadoANivelItart: false, documentoID: p1.id)).Single().id);
        }
        [Fact]
        public async Task SalesInvoiceVerification_ListsTheUnverifiedOrTheAnnulled()
        {
            const int empresa = 78;
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "VER-FV", clasedoc = "FV", claseref = "FV" };
            uow.TerceroRepo.Add(new tercero { id = "VER-C", nombrecompleto = "Cliente V" });
            // Builds an invoice of client VER-C for 300, with numref equal to its number.
            documento Factura(string n) { var d = Doc(fv, n, empresa, new DateTime(2041, 2, 1)); d.terceroID = "VER-C"; d.numref = n; d.vrdoc = 300m; return d; }
            var pendiente1 = Factura("1"); var pendiente2 = Factura("2");
            var verificada = Factura("3"); verificada.estado = EstadoDocumento.Verificado;
            var anulada = Factura("4"); anulada.anulado = true;
            uow.DocumentoRepo.Add(new[] { pendiente1, pendiente2, verificada, anulada });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // The view of documents neither annulled nor verified gives invoices 1 and 2.
            var porVerificar = await uow.DocumentoRepo.GetSalesInvoiceVerifierResults(new DateTime(2041, 1, 1), new DateTime(2041, 12, 31), VistaVerificacionDocumento.SinAnularYSinVerificar, new[] { "FV" });
            Assert.Equal(new[] { "1", "2" }, porVerificar.Select(v => v.numero).OrderBy(n => n));
            // vrtotal shows the 300 from vrdoc, and tipo shows the class "FV" rather than the type
            // code VER-FV.
            Assert.All(porVerificar, v => Assert.Equal(("Cliente V", 300m, "FV"), (v.cliente, v.vrtotal, v.tipo)));
            var anuladas = await uow.DocumentoRepo.GetSalesInvoiceVerifierResults(new DateTime(2041, 1, 1), new DateTime(2041, 12, 31), VistaVerificacionDocumento.PruebaIntegridadDocumentos, new[] { "FV" }); // the other views show the annulled
            // This view returns only the annulled invoice, identified by numdocumentoID.
            Assert.Equal(anulada.id, Assert.Single(anuladas).numdocumentoID);
        }
        [Fact]
        public async Task Audit_ListsTheUnpostedDocumentsWithTheirClassAndPeriod()
        {
            const int empresa = 79;
            using var uow = _host.NewUnitOfWork();
            // A closed March 2042 period of company 79, which every document points to.
            var periodo = new periodos { ano = 2042, mes = 3, cerrado = true, empresaID = empresa, fecha = new DateTime(2042, 3, 31) };
            uow.PeriodosRepo.Add(periodo);
            uow.Save();
            var fv = new tipodoc { codigo = "AUD-FV", clasedoc = "FV" };
            // The number is also the day in March, so "2" is dated the 2nd. Every document is
            // synchronised.
            documento D(string n, bool imputado) { var d = Doc(fv, n, empresa, new DateTime(2042, 3, int.Parse(n))); d.sincronizado = true; d.imputado = imputado; d.periodoID = periodo.id; return d; }
            uow.DocumentoRepo.Add(new[] { D("2", false), D("1", false), D("3", true) });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            var desimputados = await uow.DocumentoRepo.ObtenerMaestroDocumentosAuditoria(null, null, TipoFiltroAuditoriaDocumento.Desimputados);
            // The two unposted documents come back as 1, 2 even though they were added as 2, 1.
            // The imputado one is left out.
            Assert.Equal(new[] { "1", "2" }, desimputados.Select(d => d.Numero));
            // Clasedoc comes from the type and PeriodoCerrado from the closed period.
            Assert.All(desimputados, d => Assert.Equal(("FV", true), (d.Clasedoc, d.PeriodoCerrado)));
            // An id list holding only −1 matches nothing.
            Assert.Empty(await uow.DocumentoRepo.ObtenerMaestroDocumentosAuditoria(null, new List<int> { -1 }, TipoFiltroAuditoriaDocumento.Recent));
        }
        [Fact]
        public async Task Vouchers_OfEachTypeInTheList_AreListed()
        {
            using var uow = _host.NewUnitOfWork();
            uow.DocumentoRepo.Add(new[] { Doc(new tipodoc { codigo = "CPB-FV" }, "1", 1, new DateTime(2091, 2, 1)), Doc(new tipodoc { codigo = "CPB-NC" }, "2", 1, new DateTime(2091, 2, 2)), Doc(new tipodoc { codigo = "CPB-RC" }, "3", 1, new DateTime(2091, 2, 3)) });
            uow.Save();

            // The types are passed as one comma-separated string, which leaves out CPB-RC.
            var comprobantes = await uow.DocumentoRepo.GetComprobantes(new DateTime(2091, 2, 1), new DateTime(2091, 2, 28), "CPB-FV,CPB-NC", null, null);
            Assert.Equal(new[] { "CPB-FV", "CPB-NC" }, comprobantes.Select(c => c.tipo).OrderBy(t => t));
        }
        [Fact]
        public async Task ProcessAudit_RunsOnAThreadWithoutSynchronizationContext()
        {
            using var uow = _host.NewUnitOfWork();
            var d = Doc(new tipodoc { codigo = "PRA-FV", nombre = "Factura" }, "1", 1, new DateTime(2091, 3, 1));
            uow.DocumentoRepo.Add(d);
            uow.Save();

            // Task.Run moves the call to a thread-pool thread, where no SynchronizationContext is
            // set.
            var grupos = await Task.Run(() => uow.DocumentoRepo.GetDocumentsProcessResults(TipoFiltroAuditoriaDocumento.DocumentIds, new List<int> { d.id }));
            // One group for type PRA-FV, holding one document that is still pending processing.
            Assert.Equal(("PRA-FV", 1, 1), grupos.Select(g => (g.tipo, g.cantidad, g.pendientesProcesar)).Single());
        }
        [Fact]
        public async Task ElectronicBillingQueue_HoldsTheUnsentSalesWithAnIdentifiedCustomer()
        {
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "FE-FV", clasedoc = TiposClaseComprobante.Venta.Codigo, eselectronica = true };
            // FE-C1 has an id number and an id type; FE-C2 has neither.
            uow.TerceroRepo.Add(new[] { new tercero { id = "FE-C1", nombrecompleto = "Con NIT", numid = "900123", tipoid = new tipoid { codigo = "FE-31", nombre = "NIT" } }, new tercero { id = "FE-C2", nombrecompleto = "Sin NIT" } });
            documento F(string n, string cliente) { var d = Doc(fv, n, 1, new DateTime(2043, 1, 1)); d.terceroID = cliente; return d; }
            var enviada = F("3", "FE-C1"); enviada.estadofe = 1;
            var docs = new[] { F("1", "FE-C1"), F("2", "FE-C2"), enviada };
            uow.DocumentoRepo.Add(docs);
            uow.Save();

            // Sales from other tests can be queued too, so the next line narrows the result to
            // this test's three documents.
            var cola = await uow.DocumentoRepo.GetEletronicDocumentsByStateResults(null, new[] { TiposClaseComprobante.Venta.Codigo }, 100, null, null);
            var nuestras = cola.Where(c => docs.Any(d => d.id == c.Id)).ToList();
            Assert.Equal(2, nuestras.Count);                                  // the one already sent is not queued
            Assert.Equal(docs[0].id, Assert.Single(nuestras, c => c.isDocumentValid).Id); // the customer without id number can't be sent
        }
        [Fact]
        public async Task CompactAccounting_SumsTheInventoryLinesOfEachAccount()
        {
            using var uow = _host.NewUnitOfWork();
            var d = Doc(new tipodoc { codigo = "CMP-FV", clasedoc = "FV" }, "1", 1, new DateTime(2046, 1, 1));
            // Two credits on inventory account 1435, of 30 and 20, each for its own article.
            d.itcontabs.Add(new itcontab { cuentaID = "1435", credito = 30m, articuloID = "A1", empresaID = 1 });
            d.itcontabs.Add(new itcontab { cuentaID = "1435", credito = 20m, articuloID = "A2", empresaID = 1 });
            d.itcontabs.Add(new itcontab { cuentaID = "6135", debito = 50m, articuloID = "A1", empresaID = 1 });
            d.itcontabs.Add(new itcontab { cuentaID = "1305", debito = 99m, empresaID = 1 });    // not inventory: stays as it is
            uow.DocumentoRepo.Add(d);
            uow.Save();

            await uow.DocumentoRepo.CreateAndFillTmpDocResuContab();
            // Called after the summary table is filled, with the document id passed as a string.
            await uow.DocumentoRepo.ProcessCompactAccounting(d.id.ToString());
            var lineas = uow.GetRepositoryEF<itcontab>().GetQuery().Where(i => i.documentID == d.id).OrderBy(i => i.cuentaID).ToList();
            // The 1435 credits of 30 and 20 come back as one line of 50, and the single 6135 debit
            // stays at 50; both get ref1 "(INV)". The 1305 line without an article keeps its
            // values and a null ref1.
            Assert.Equal(new[] { ("1305", 99m, 0m, (string)null), ("1435", 0m, 50m, "(INV)"), ("6135", 50m, 0m, "(INV)") }, lineas.Select(i => (i.cuentaID, i.debito, i.credito, i.ref1)));
        }
        [Fact]
        public async Task IncomeAndWithholdingCertificates_ListTheCompanysCertificatesOfThePeriod()
        {
            const int empresa = 80;
            using var uow = _host.NewUnitOfWork();
            uow.EmpresaRepo.Add(new empresa { id = empresa, nombre = "Comercial SAS" });
            uow.TerceroRepo.Add(new tercero { id = "CDC-E", nombrecompleto = "Empleado" });
            var cdc = new tipodoc { codigo = "CDC-1", clasedoc = "CDC" };
            // Builds a certificate of company 80 for employee CDC-E, with eacredosem set.
            documento C(string n, DateTime fecha) { var d = Doc(cdc, n, empresa, fecha); d.eacredosem = true; d.penefilegal = uow.TerceroRepo.GetById("CDC-E"); return d; }
            var anulado = C("2", new DateTime(2047, 3, 1)); anulado.anulado = true;
            // A 2047 certificate, an annulled 2047 one and one dated 2048.
            uow.DocumentoRepo.Add(new[] { C("1", new DateTime(2047, 2, 1)), anulado, C("3", new DateTime(2048, 1, 1)) });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // The 1 March 2048 argument comes back as each certificate's fechaexpedicion.
            var certificados = await uow.DocumentoRepo.GetDocumentosNominaCertificadoIngresosYRetenciones(new DateTime(2047, 1, 1), new DateTime(2047, 12, 31), null, new DateTime(2048, 3, 1), null, null);
            // Only certificate 1 remains: the annulled one and the 2048 one are left out.
            var c = Assert.Single(certificados);
            Assert.Equal(("Comercial SAS", "CDC-E-0", new DateTime(2048, 3, 1)), (c.razonsocial1, c.numero, c.fechaexpedicion));
        }
        [Fact]
        public async Task TransferVerification_ListsTheUnverifiedTransfersWithTheirCostCentreAndSeller()
        {
            const int empresa = 82;
            using (var uow = _host.NewUnitOfWork())
            {
                // The cost centre's path 01.02 sits under the parent path 01, named Operaciones.
                var ccosto = new ccosto { codigo = "TRA-CC", nombre = "Bodega norte", path = "01.02", parcostodoc = new parcostodoc { path = "01", nombre = "Operaciones" } };
                var vendedor = new tercero { id = "TRA-V", nombre1 = "Ana", apellido1 = "Ruiz" };
                var sal = new tipodoc { codigo = "TRA-SAL", clasedoc = "SAL" };
                // Builds a transfer that shares the cost centre and seller; each transfer gets its
                // own new branch named Centro.
                documento T(string n) { var d = Doc(sal, n, empresa, new DateTime(2052, 1, 10)); d.ccosto = ccosto; d.vendedor = vendedor; d.sucursal = new sucursal { nombre = "Centro" }; d.tercero = vendedor; return d; }
                var verificado = T("3"); verificado.estado = EstadoDocumento.Verificado;
                uow.DocumentoRepo.Add(new[] { T("1"), T("2"), verificado });
                uow.Save();
            }

            // A fresh unit of work reads the saved rows.
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.CurrentTransactionEnterpriseID = empresa;
                var traslados = await uow.DocumentoRepo.GetTransferWareHouseVerifierResults(new DateTime(2052, 1, 1), new DateTime(2052, 1, 31), VistaVerificacionDocumento.SinAnularYSinVerificar);
                Assert.Equal(new[] { "1", "2" }, traslados.Select(t => t.numero).OrderBy(n => n));
                // Each grouping is path*name: the parent gives "01*Operaciones" and the cost
                // centre gives "01.02*Bodega norte".
                Assert.All(traslados, t => Assert.Equal(("01*Operaciones", "01.02*Bodega norte", "Centro"), (t.agrupador1, t.agrupador2, t.nomsucursal)));
                // The seller's name begins with nombre1 "Ana"; the rest of its format isn't
                // checked.
                Assert.StartsWith("Ana", traslados[0].nomvendedor);
            }
        }
        [Fact]
        public async Task ElectronicPayroll_DocumentOfAContractIsFoundWithItsSigner()
        {
            using var uow = _host.NewUnitOfWork();
            var contrato = new nomicontrato { codigo = "NE-C1", cuno = "CUNE-1" };
            var otro = new nomicontrato { codigo = "NE-C2" };
            uow.DC.AddRange(contrato, otro); // no repository of its own
            uow.Save();
            // Both types have class NE and differ in Subtipodoc, 5 against 1.
            var ne = new tipodoc { codigo = "NE-DOC", clasedoc = "NE", Subtipodoc = 5 };
            var borrador = new tipodoc { codigo = "NE-BOR", clasedoc = "NE", Subtipodoc = 1 };
            var d1 = Doc(ne, "1", 1, new DateTime(2053, 1, 31)); d1.docnomicontratoID = contrato.id;
            var d2 = Doc(borrador, "2", 1, new DateTime(2053, 1, 31)); d2.docnomicontratoID = otro.id;
            uow.DocumentoRepo.Add(new[] { d1, d2 });
            // A signer tercero is linked to contrato only.
            uow.DC.Add(new nomitercofirma { docnomicontratoID = contrato.id, tercero = new tercero { id = "NE-FIRMA", nombrecompleto = "Firmante" } });
            uow.Save();

            var r = await uow.DocumentoRepo.GetDocumentForElectronicPayRollResult(contrato.id, "NE");
            // The result carries the document, its contract with cuno, and the signer row.
            Assert.Equal(("1", "CUNE-1", contrato.id), (r.documento.numero, r.nomicontrato.cuno, r.nomitercofirma.docnomicontratoID));
            Assert.Null(await uow.DocumentoRepo.GetDocumentForElectronicPayRollResult(otro.id, "NE")); // not an electronic payroll type
        }
        [Fact]
        public async Task InventoryQueue_NonInventoriedByTypePriorityThenDate_AndProcessQueue()
        {
            using var uow = _host.NewUnitOfWork();
            // INV-1 has prioridadsort 1; INV-0 leaves it unset.
            var urgente = new tipodoc { codigo = "INV-1", clasedoc = "FV", prioridadsort = 1 };
            var normal = new tipodoc { codigo = "INV-0", clasedoc = "FV" };
            var d1 = Doc(normal, "1", 1, new DateTime(2055, 1, 1)); var d2 = Doc(urgente, "2", 1, new DateTime(2055, 1, 9));
            // Inventoried, and with estadoproceso 1.
            var d3 = Doc(normal, "3", 1, new DateTime(2054, 12, 1)); d3.inventariado = true; d3.estadoproceso = 1;
            uow.DocumentoRepo.Add(new[] { d1, d2, d3 });
            uow.Save();
            var ids = new List<int> { d1.id, d2.id, d3.id };

            // d2 comes first even though it is dated after d1, so the type's priority outranks the
            // date. d3 is inventoried and left out.
            Assert.Equal(new[] { "2", "1" }, (await uow.DocumentoRepo.GetDocumentsNonInventoriedResults(documentIds: ids)).Select(d => d.numero));
            Assert.Equal(d3.id, Assert.Single(await uow.DocumentoRepo.GetDocumentsNonInventoriedResults(inventariado: true, documentIds: ids)).documentoID);
            // Asking for state 1 returns d3 with its TipoDoc loaded.
            Assert.Equal(("3", "INV-0"), (await uow.DocumentoRepo.GetQueueDocuments(d3.id, new short[] { 1 })).Select(q => (q.numero, q.TipoDoc.codigo)).Single());
            Assert.Empty(await uow.DocumentoRepo.GetQueueDocuments(d3.id)); // state 1 is not pending by default
        }
    }
}
