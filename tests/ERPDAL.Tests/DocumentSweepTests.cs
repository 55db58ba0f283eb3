/*
 * Seeds documents and their related rows through the data-access layer, then checks what the
 * document queries return. Each test uses its own type codes, company ids and far-future dates, so
 * its rows stay apart from those of other tests sharing the "dal" database collection. Rows that
 * point at a document's generated id are added only after a first Save. Tests that check reads
 * save in one unit of work and query in a fresh one, so the results come from the database and not
 * from entities the first context still tracks.
 */
using Binapps.Common.Data.Core;
using ERP.Constants;
using ERP.DAL;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>Document queries that no other test runs: lookups, details, search, receipt lines, order approval, verification, costing marks and line relations.</summary>
    [Collection("dal")]
    public class DocumentSweepTests
    {
        /// <summary>
        /// Shared collection fixture; every test opens its own units of work from it and disposes
        /// them with using.
        /// </summary>
        private readonly DalHost _host;

        /// <summary>
        /// xUnit supplies the fixture because the class belongs to the "dal" collection.
        /// </summary>
        public DocumentSweepTests(DalHost host) => _host = host;

        /// <summary>
        /// Builds an unsaved document whose type code comes from td.codigo and whose creation date
        /// equals its document date. Documents built from the same tipodoc instance share that
        /// instance.
        /// </summary>
        private static documento Doc(tipodoc td, string numero, int empresa, DateTime fecha) =>
            new documento { tipo = td.codigo, tipodoc = td, numero = numero, fecha = fecha, empresaID = empresa, logfecreo = fecha };

        [Fact]
        public void Lookups_FindDocumentsByTypeAndNumber_AlsoInTheAuxiliaryTable()
        {
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "DSWFV", clasedoc = "FV" };
            var rc = new tipodoc { codigo = "DSWRC", clasedoc = ClasesComprobante.ReciboDeCaja.Codigo };
            // Only the invoice is flagged as synchronized, and the processed-on-server check below
            // is asserted true for it.
            var factura = Doc(fv, "0000000007", 90, new DateTime(2071, 1, 5)); factura.sincronizado = true;
            var recibo = Doc(rc, "0000000001", 90, new DateTime(2071, 1, 6));
            uow.DocumentoRepo.Add(new[] { factura, recibo });
            // This auxiliary row has no matching document row, so number 9 can be found only
            // through the auxiliary table.
            uow.DC.Add(new documento_aux { tipo = "DSWFV", numero = "0000000009" });
            // The invoice id is generated by this Save. The receipt's link to it can only be set
            // afterwards, and the second Save stores that link.
            uow.Save();
            recibo.docrela1ID = factura.id;
            uow.Save();

            var repo = uow.DocumentoRepo;
            Assert.True(repo.DocumentoYaExisteEnServidor("DSWFV", "0000000007"));
            Assert.True(repo.DocumentoYaExisteEnServidor("DSWFV", "0000000009"));          // only among the auxiliary documents
            Assert.False(repo.DocumentoYaExisteEnServidor("DSWFV", "0000000008"));
            Assert.True(repo.DocumentoProcesadoEnServidor("DSWFV", "0000000007"));
            // Looks up the id without asking for a lock.
            Assert.Equal(factura.id, repo.ObtenerDocumentoID("DSWFV", "0000000007", withLock: false));
            Assert.NotNull(repo.ObtenerDocumentoAUXID("DSWFV", "0000000009"));
            // The type code and number are split on the hyphen, so "7" resolves to the stored
            // number "0000000007".
            Assert.Equal(factura.id, repo.GetdocIDBusquedaDir("DSWFV-7"));                   // the number is padded to ten digits
            // A space-separated text returns null here instead of throwing. No document 8 exists.
            Assert.Null(repo.GetdocIDBusquedaDir("DSWFV 8"));
            // Text with no separator between type and number makes the lookup throw.
            Assert.Throws<ApplicationException>(() => repo.GetdocIDBusquedaDir("DSWFV7"));
            // The lookup matches the related-document id together with the class of the document
            // that holds the link. The receipt has the receipt class, so asking with the invoice
            // class returns null.
            Assert.Equal(recibo.id, repo.BuscarPorDocRela1ID(factura.id, ClasesComprobante.ReciboDeCaja.Codigo).id);
            Assert.Null(repo.BuscarPorDocRela1ID(factura.id, "FV"));
        }

        [Fact]
        public async Task Details_LoadTheDocumentWithItsItemsInventoryPaymentsAndFlow()
        {
            int id;
            // Seeding happens in this scope. Its context is disposed before the details are loaded
            // in the next scope.
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.Add(new articulo { codigo = "DSW-A1", detalle = "Tornillo", tipo = "A" });
                uow.DC.Add(new fpago { codigo = "DSW-EF", detalle = "Efectivo" });
                uow.DC.Add(new ciudad { codigo = "DSW-C", nombre = "Tunja" });
                // The city code links to the city seeded above and shows up later as nomciudad in
                // the DTO query.
                var d = Doc(new tipodoc { codigo = "DSW-DET", clasedoc = "FV" }, "1", 91, new DateTime(2072, 3, 1)); d.ciudadID = "DSW-C";
                d.itarts.Add(new itart { articuloID = "DSW-A1", cantidad = 2 });
                // The negative quantity is stored as given and read back unchanged below.
                d.itinvents.Add(new itinvent { articuloID = "DSW-A1", cantidad = -2, fecha = d.fecha, empresaID = 91 });
                d.itfpagos.Add(new itfpago { fpagoID = "DSW-EF", vrfpago = 40 });
                d.itcontabs.Add(new itcontab { cuentaID = "1305", debito = 40, empresaID = 91 });
                // This line is flagged auto. The detail load is expected to return only the other
                // accounting line, even though both lines balance at 40.
                d.itcontabs.Add(new itcontab { cuentaID = "4135", credito = 40, empresaID = 91, auto = true });
                // The two flow entries are a day apart, which gives the ordering checked at the
                // end of the test.
                d.flujodocs.Add(new flujodoc { nomestadotarea = "Creado", fechahora = new DateTime(2072, 3, 1, 8, 0, 0), observac = "primero" });
                d.flujodocs.Add(new flujodoc { nomestadotarea = "Enviado", fechahora = new DateTime(2072, 3, 2, 8, 0, 0), observac = "segundo" });
                uow.DocumentoRepo.Add(d);
                uow.Save();
                id = d.id;
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Every include flag is set, so items with their articles, payments with their
                // methods, accounting lines, inventory lines and flow entries all come back in one
                // load.
                var doc = await uow.DocumentoRepo.GetWithDetailsAsync(id, includeItarts: true, includeArts: true, includeItfpagos: true, includeFpagos: true,
                    includeItcontabs: true, includeItinvents: true, includeFlujodocs: true);
                Assert.Equal("Tornillo", Assert.Single(doc.itarts).articulo.detalle);
                Assert.Equal(-2m, Assert.Single(doc.itinvents).cantidad);
                Assert.Equal("Efectivo", Assert.Single(doc.itfpagos).fpago.detalle);
                Assert.Equal("1305", Assert.Single(doc.itcontabs).cuentaID);                    // the hand-made lines, not the automatic one
                // The flow entries are read through a separate repository built on the same unit
                // of work.
                Assert.Equal(new[] { "segundo", "primero" }, new FlujodocRepositoryEF(uow).Getflujodocs(id).Select(f => f.observac)); // newest first
                Assert.Equal("Tunja", (await uow.DocumentoRepo.GetDocumentDTOs(tipodocIDs: new[] { "DSW-DET" })).Single().nomciudad);
            }
        }

        [Fact]
        public async Task Search_FiltersByTypeNumberAndThirdParty_AndNamesTheRelatedDocument()
        {
            const int empresa = 92;
            using var uow = _host.NewUnitOfWork();
            // A client and a seller are seeded, so the search can return their names next to their
            // ids.
            uow.TerceroRepo.Add(new[] { new tercero { id = "DSW-C1", nombrecompleto = "Ferreteria Sol" }, new tercero { id = "DSW-V1", nombrecompleto = "Luis Mora" } });
            uow.DC.Add(new ccosto { codigo = "DSW-CC", nombre = "Ventas norte" });
            // usucrea holds a comma-separated list of users. The filtered search below passes one
            // entry of that list and still finds the invoice.
            var fv = new tipodoc { codigo = "DSWSF", clasedoc = "FV", nombre = "Factura", usucrea = "ana,dba" };
            // Local factory that gives each invoice the same third party, seller, cost centre and
            // total, so one result row can check every joined name.
            documento F(string n) { var d = Doc(fv, n, empresa, new DateTime(2073, 2, 1)); d.terceroID1 = "DSW-C1"; d.vendedorID = "DSW-V1"; d.ccostoID = "DSW-CC"; d.vrtotal = 250; return d; }
            var f1 = F("0000000001"); var f2 = F("0000000002"); var f3 = F("0000000003");
            uow.DocumentoRepo.Add(new[] { f1, f2, f3 });
            uow.Save();
            // The credit note needs f1's generated id, so it is added after the invoices are
            // saved. Because it points at f1, f1's result names it as "DSWNC-1" in tipoafecta.
            var nota = Doc(new tipodoc { codigo = "DSWNC", clasedoc = "NC" }, "1", empresa, new DateTime(2073, 2, 2)); nota.docrela1ID = f1.id;
            uow.DocumentoRepo.Add(nota);
            uow.Save();

            DateTime desde = new(2073, 1, 1), hasta = new(2073, 12, 31);
            // Only the dates and the company are given. The result is the three invoices plus the
            // credit note, so 4 rows.
            var todos = await uow.DocumentoRepo.SearchDocumentResults(desde, hasta, null, null, null, null, null, null, null, null, null, null, empresa.ToString(), null);
            Assert.Equal(4, todos.Count);
            var r = Assert.Single(await uow.DocumentoRepo.SearchDocumentResults(desde, hasta, "DSWSF", "0000000001", "DSW-C1", null, null, null, "dba", "FV", null, null, empresa.ToString(), null));
            // The seller column is built as id, " - ", name. tipoafecta is the related document's
            // type code and number joined by a hyphen.
            Assert.Equal((f1.id, "Factura", "Ferreteria Sol", "DSW-V1 - Luis Mora", 250m, "Ventas norte", "DSWNC-1"),
                (r.id, r.nomtipodoc, r.nombrecompleto, r.nomvendedor, r.vrtotal, r.NombreCcosto, r.tipoafecta));
            // The last argument is an upper number bound. Numbers "0000000002" to "0000000003"
            // select two invoices.
            var rango = await uow.DocumentoRepo.SearchDocumentResults(desde, hasta, "DSWSF", "0000000002", null, null, null, null, null, null, null, null, empresa.ToString(), "0000000003");
            Assert.Equal(new[] { "0000000002", "0000000003" }, rango.Select(x => x.numero).OrderBy(n => n));
            // An unknown third party filters every row out.
            Assert.Empty(await uow.DocumentoRepo.SearchDocumentResults(desde, hasta, null, null, "DSW-NADIE", null, null, null, null, null, null, null, empresa.ToString(), null));
        }

        [Fact]
        public async Task ReceiptLinesAndElectronicDocument_ShowAccountingPaymentsAndStates()
        {
            const int empresa = 93;
            int id;
            using (var uow = _host.NewUnitOfWork())
            {
                // The data area is saved before the lines are built, because they need its
                // generated id.
                var area = new areadatos { nombre = "Sede DSW", empresaID = empresa };
                uow.DC.Add(area);
                uow.CuentaRepo.Add(new[] { new cuenta { codigo = "DSW-1105", nombre = "Caja" }, new cuenta { codigo = "DSW-1305", nombre = "Clientes" } });
                // The payment method is tied to account DSW-1105. The payment line is later found
                // in the result under that account.
                uow.DC.Add(new fpago { codigo = "DSW-TR", detalle = "Transferencia", cuentaID = "DSW-1105" });
                uow.TerceroRepo.Add(new tercero { id = "DSW-C2", nombrecompleto = "Panaderia Luna", email = "luna@x.co" });
                uow.Save();
                var rc = Doc(new tipodoc { codigo = "DSW-RCV", clasedoc = "FV" }, "1", empresa, new DateTime(2074, 5, 5)); rc.terceroID = "DSW-C2";
                rc.itcontabs.Add(new itcontab { cuentaID = "DSW-1305", credito = 80, terceroID = "DSW-C2", areadatosID = area.id, empresaID = empresa });
                rc.itfpagos.Add(new itfpago { fpagoID = "DSW-TR", vrfpago = 80, voucher = "REF-77", areadatosID = area.id, empresaID = empresa });
                // One electronic-document state entry is added; its note is what the state query
                // returns at the end.
                rc.itestadofes.Add(new itestadofe { estadofe = EstadoDocumentoFE.NoProcesado, fechahora = new DateTime(2074, 5, 5, 9, 0, 0), observac = "en cola" });
                uow.DocumentoRepo.Add(rc);
                uow.Save();
                id = rc.id;
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // The result merges the receipt's accounting lines and its payment lines for the
                // given company, one row each here.
                var lineas = await uow.DocumentoRepo.GetItsRecaudoVerificacion(id, empresa);
                Assert.Equal(2, lineas.Count);
                var contable = Assert.Single(lineas, l => l.cuentaID == "DSW-1305");
                // The third party appears as name, " - ", id. Account and area names are joined in
                // from their tables.
                Assert.Equal((0m, 80m, "Panaderia Luna - DSW-C2", "Clientes", "Sede DSW"), (contable.debito, contable.credito, contable.nomtercero, contable.nomcuenta, contable.nomareadatos));
                var pago = Assert.Single(lineas, l => l.cuentaID == "DSW-1105");
                // The payment row carries the paid amount as a debit, the method as code, " - ",
                // detail, and the voucher as the external payment reference.
                Assert.Equal((80m, "DSW-TR - Transferencia", "REF-77"), (pago.debito, pago.detalle, pago.refpagoexterna));
                Assert.Empty(await uow.DocumentoRepo.GetItsRecaudoVerificacion(id, empresa + 1));   // lines of another company

                // claseDoc comes from the document type's class, and the email comes from the
                // document's third party.
                var fe = await uow.DocumentoRepo.GetEletronicDocumentByIdResult(id);
                Assert.Equal((id, "FV", "luna@x.co"), (fe.Id, fe.claseDoc, fe.TerceroEmail));
                // The state query takes the electronic-document result object itself, not the id.
                Assert.Equal("en cola", Assert.Single(await uow.DocumentoRepo.GetItEstadoFEResults(fe)).Observac);
            }
        }

        [Fact]
        public async Task SalesOrders_NewPendingAndPickingViews_AndUnverifiedCounters()
        {
            const int empresa = 94;
            using var uow = _host.NewUnitOfWork();
            var pv = new tipodoc { codigo = "DSW-PV", clasedoc = ClasesComprobante.Pedido.Codigo };
            var rc = new tipodoc { codigo = "DSW-RC2", clasedoc = ClasesComprobante.ReciboDeCaja.Codigo };
            var pedido = Doc(pv, "1", empresa, new DateTime(2075, 4, 2)); pedido.estado = EstadoDocumento.COM;
            // The only unapproved item, with pending quantities, a future row and a
            // pending-document row. The second item is approved.
            var porAprobar = new itart { articuloID = "DSW-A9", pendconsumo = 4, pendentregar = 4 };
            porAprobar.itartfuturos.Add(new itartfuturo());
            porAprobar.docpendientes.Add(new docpendiente { tipo = ClasesComprobante.Pedido.Codigo, numero = "1", idsource = "x" });
            pedido.itarts.Add(porAprobar);
            pedido.itarts.Add(new itart { articuloID = "DSW-A9", aprobado = true });
            // The flow entry's task-state name is what the picking view filters on below.
            pedido.flujodocs.Add(new flujodoc { nomestadotarea = "DSW-ALISTAR", valor = 0, fechahora = pedido.fecha });
            // One order and one receipt carry the received-on-server flow state. Each unverified
            // counter is expected to return 1.
            var recibido = Doc(pv, "2", empresa, new DateTime(2075, 4, 3)); recibido.estadofludoc = EstadosFludoc.RecibidoEnServidor.Codigo;
            var reciboRecibido = Doc(rc, "3", empresa, new DateTime(2075, 4, 3)); reciboRecibido.estadofludoc = EstadosFludoc.RecibidoEnServidor.Codigo;
            uow.DocumentoRepo.Add(new[] { pedido, recibido, reciboRecibido });
            uow.Save();

            DateTime desde = new(2075, 4, 1), hasta = new(2075, 4, 30);
            // The New view returns only the order, carrying only its unapproved item.
            var nuevos = Assert.Single(await uow.DocumentoRepo.GetSalesOrderByApprovalResults(desde, hasta, ClasesComprobante.Pedido.Codigo, StateOrderApprovalView.New));
            Assert.Equal((pedido.id, porAprobar.id), (nuevos.id.Value, Assert.Single(nuevos.itarts).id));
            var todos = await uow.DocumentoRepo.GetSalesOrderByApprovalResults(desde, hasta, ClasesComprobante.Pedido.Codigo, StateOrderApprovalView.All);
            Assert.Equal(2, todos.Count);                                                      // one row per item, items without POS data too
            // This overload takes document ids instead of a date range. In the Pending view, the
            // item carries its pending-document rows.
            var pendiente = Assert.Single(await uow.DocumentoRepo.GetSalesOrderByApprovalResults(new[] { pedido.id }, ClasesComprobante.Pedido.Codigo, StateOrderApprovalView.Pending));
            Assert.Equal("1", Assert.Single(Assert.Single(pendiente.itarts).docpendientes).numero);
            // The picking query matches the task-state name of the order's flow entry.
            Assert.Equal(pedido.id, Assert.Single(await uow.DocumentoRepo.GetSalesOrderByPickingResults(desde, hasta, new[] { ClasesComprobante.Pedido.Codigo }, "DSW-ALISTAR")).documentoId);

            // The counters read the company from the context's current transaction, so it is set
            // to this test's company first.
            uow.DC.CurrentTransactionEnterpriseID = empresa;
            Assert.Equal(1, uow.DocumentoRepo.GetConteoPedidosNoVerificados());
            Assert.Equal(1, uow.DocumentoRepo.GetConteoRecaudosNoVerificados());
        }

        [Fact]
        public async Task Verifier_TotalsTheVoucherLinesOfTheClass_AndOrderApprovalListsTheOrdersWithTheirEmployee()
        {
            using var uow = _host.NewUnitOfWork();
            // The expected employee name is the first name and the surname separated by one space,
            // although the stored first name ends with a space.
            uow.TerceroRepo.Add(new[] { new tercero { id = "DSW-C3", nombrecompleto = "Hotel Rio" }, new tercero { id = "DSW-E3", nombrecompleto = "Marta ", apellido1 = "Gil" } });
            var electronica = Doc(new tipodoc { codigo = "DSW-VER" }, "1", 95, new DateTime(2076, 6, 1));
            // The class is created through the claseP navigation with id DSWC, which the verifier
            // filters on.
            electronica.terceroID = "DSW-C3"; electronica.sw = 3; electronica.claseP = new clasedoc { id = "DSWC", nombre = "Factura DSW" };
            var pedido = Doc(new tipodoc { codigo = "DSW-OP" }, "1", 95, new DateTime(2076, 6, 2));
            pedido.terceroID = "DSW-C3"; pedido.empleado = "DSW-E3"; pedido.claseID = "DSWOP"; pedido.FechaDocu = pedido.fecha;
            pedido.docValidacionState = new estadofludoc { Text = "Aprobado" };                 // the first validation state (id 1: approved)
            uow.DocumentoRepo.Add(new[] { electronica, pedido });
            uow.Save();
            // The verifier totals both voucher lines into one row: 119 debit, 1 credit and 19 tax.
            uow.DC.Add(new itcomprobante { documentoID = electronica.id, formapago = "EF", debe = 119, debeTotalimpuesto = 19 });
            uow.DC.Add(new itcomprobante { documentoID = electronica.id, formapago = "EF", haber = 1 });
            // Each order-line row references the order. The approval list uses these rows to find
            // the order.
            uow.DC.Add(new itDocPedido { pedidoID = pedido.id });
            uow.Save();

            DateTime desde = new(2076, 6, 1), hasta = new(2076, 6, 30);
            var v = Assert.Single(await uow.DocumentoRepo.GetVerificadorDocumentoAsync(new[] { "DSWC" }, desde, hasta, false, null, VistaVerificacionDocumento.SinAnularYSinVerificar));
            Assert.Equal((electronica.id, "Factura DSW", 119m, 1m, 19m), (v.documentoid.Value, v.claseDocumentoNombre, v.It_debeml, v.It_haberml, v.totalIva));
            Assert.Equal((true, false), (v.isElectronica, v.documentoContabilizado));
            // A non-matching value in that argument leaves no rows.
            Assert.Empty(await uow.DocumentoRepo.GetVerificadorDocumentoAsync(new[] { "DSWC" }, desde, hasta, false, "DSW-OTRO", VistaVerificacionDocumento.SinAnularYSinVerificar));

            // An empty id array is passed, so the order is found by class and date range.
            var p = Assert.Single(await uow.DocumentoRepo.GetPedidosDeVentasAprobacionAsync("DSWOP", desde, hasta, new int[0], StateOrderApprovalView.All));
            Assert.Equal((pedido.id, "Hotel Rio", "Marta Gil", "Aprobado"), (p.Id, p.Tercero, p.NombreEmpleado, p.EstadoFludoc));
            Assert.Single(await uow.DocumentoRepo.GetOpVentaPedidoPagoAprobarListAsync(new[] { "DSWOP" }, desde, hasta, new[] { pedido.id }, null));
        }

        [Fact]
        public async Task OrderApproval_ListsAnOrderOnceWhateverItsLines()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new tercero { id = "DSW-C5", nombrecompleto = "Hotel Mar" });
            var pedido = Doc(new tipodoc { codigo = "DSW-OP5" }, "1", 95, new DateTime(2092, 6, 2));
            pedido.terceroID = "DSW-C5"; pedido.empleado = "DSW-C5"; pedido.claseID = "DSWOP5"; pedido.FechaDocu = pedido.fecha;
            uow.DocumentoRepo.Add(pedido);
            uow.Save();
            // Two order-line rows and two voucher lines reference the same order. The single-row
            // assertion below checks that these lines do not repeat the order.
            uow.DC.AddRange(new itDocPedido { pedidoID = pedido.id }, new itDocPedido { pedidoID = pedido.id }, new itcomprobante { documentoID = pedido.id }, new itcomprobante { documentoID = pedido.id });
            uow.Save();

            // The date range is a single day, the order's own date.
            Assert.Single(await uow.DocumentoRepo.GetOpVentaPedidoPagoAprobarListAsync(new[] { "DSWOP5" }, pedido.fecha, pedido.fecha, new int[0], null));
        }

        [Fact]
        public async Task Costing_MarksTheItemsOfTheArticleSinceTheDate_AndPostingIndexesComeAndGo()
        {
            using var uow = _host.NewUnitOfWork();
            var fv = new tipodoc { codigo = "DSW-CST", clasedoc = "FV" };
            // Builds a month-dated invoice with one item and one inventory line for article
            // DSW-A7.
            documento F(int mes) { var d = Doc(fv, mes.ToString(), 96, new DateTime(2077, mes, 1)); d.itarts.Add(new itart { articuloID = "DSW-A7" }); d.itinvents.Add(new itinvent { articuloID = "DSW-A7", fecha = d.fecha, clasedoc = "FV", empresaID = 96 }); return d; }
            var antes = F(1); var despues = F(3);
            uow.DocumentoRepo.Add(new[] { antes, despues });
            uow.Save();

            // Marks costing from 2077-02-01. The January invoice is before that date and the March
            // invoice is after it.
            await uow.DocumentoRepo.UpdateMarcarDocumentosPendientesCosteo(new DateTime(2077, 2, 1), "DSW-A7");
            // A fresh unit of work reads the marks from the database instead of from entities uow
            // still tracks.
            using (var otra = _host.NewUnitOfWork())
            {
                Assert.Equal(new[] { (antes.id, (string)null), (despues.id, CostErrorEnum.PendientePorCosteo) },
                    otra.ItartRepo.GetQuery().Where(i => i.articuloID == "DSW-A7").OrderBy(i => i.documentID).Select(i => new { i.documentID, i.costerror }).AsEnumerable().Select(i => (i.documentID.Value, i.costerror)));
                // The inventory line before the date keeps its state and the one after it changes;
                // both are ordered by date.
                Assert.Equal(new[] { 0, 101 }, otra.ItInventRepo.GetQuery().Where(i => i.articuloID == "DSW-A7").OrderBy(i => i.fecha).Select(i => i.estadocosto));
            }

            // Counts how many of eight named indexes exist on itcontab.
            const string indices = "SELECT COUNT(*) FROM sys.indexes WHERE object_id = OBJECT_ID('itcontab') AND name IN ('IX_terceroID', 'IX_cuentaID', 'IX_articuloID_cuentaID', 'IX_cuen_terce_ccost', 'IX_itcontab_ref1', 'IX_itcontab_ref2', 'IX_itcontab_docrelaID', 'IX_itcontab_docrela2ID')";
            // After true all eight indexes are present; after false none are.
            await uow.DocumentoRepo.DisabledOrRecreateIndexItcontab(true);
            Assert.Equal(8, uow.DC.ExecuteDbCommandScalar<int>(indices));
            await uow.DocumentoRepo.DisabledOrRecreateIndexItcontab(false);
            Assert.Equal(0, uow.DC.ExecuteDbCommandScalar<int>(indices));

            // The third party and cost centre are passed as entities. The assertion checks that
            // their keys, the related document id and the base land on the new line.
            var linea = uow.ItContabRepo.CrearItcontab(1, "1305", 0, 15, "abono", new tercero { id = "DSW-C1" }, new ccosto { codigo = "DSW-CC" }, antes.id, "2", 15);
            Assert.Equal(("DSW-C1", "DSW-CC", antes.id, 15m), (linea.terceroID, linea.ccostoID, linea.docrelaID, linea.@base));
        }

        [Fact]
        public async Task OrderLineRelations_AreFoundByTheOrderLine_AndCrossedQuantitiesAreReturned()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                var cedi = await uow.ItPedRelaDocCediRepo.GetOrCreateItPedRelaDocCediAsync(9701);
                uow.Save();
                Assert.Same(cedi, await uow.ItPedRelaDocCediRepo.GetOrCreateItPedRelaDocCediAsync(9701));
                // The programmed-billing repository offers a method with the same name and is
                // exercised for the same order line.
                await uow.ItPedRelaFactuProgRepo.GetOrCreateItPedRelaDocCediAsync(9701);
                uow.ItOrdCompraRelaItPedidoRepo.Add(new[] { new itordcomprarelaitpedido { itordcompraID = 9702, itpedID = 9701 }, new itordcomprarelaitpedido { itordcompraID = 9702, itpedID = 9703 } });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal(9701, uow.ItPedRelaDocCediRepo.GetItPedRelaDocCedi(9701).itpedID);
                Assert.NotNull(await uow.ItPedRelaFactuProgRepo.GetItPedRelaDocCediAsync(9701));
                // An order line with no relation yields null.
                Assert.Null(uow.ItPedRelaDocCediRepo.GetItPedRelaDocCedi(9799));
                Assert.Equal(new[] { 9701, 9703 }, (await uow.ItOrdCompraRelaItPedidoRepo.GetItpedIdsAsync(9702)).OrderBy(i => i));

                // The purchase item starts with a crossed quantity of 5.
                var compra = new itart { articuloID = "DSW-A8", cantcruza = 5 };
                uow.ItartRepo.Add(compra);
                uow.Save();
                // The item pointing at the purchase item takes 2 off its 5. The item without
                // itartrID leaves it unchanged, and the call returns true.
                Assert.True(uow.DocumentoRepo.RevertirCantCruzaConItartsCompras(new List<itart> { new itart { itartrID = compra.id, cantcruza = 2 }, new itart { cantcruza = 1 } }));
                // An itartrID that matches no stored item makes the method throw.
                Assert.Throws<ApplicationException>(() => uow.DocumentoRepo.RevertirCantCruzaConItartsCompras(new List<itart> { new itart { itartrID = -1, cantcruza = 1 } }));
            }

            // No Save follows the reversion, so this fresh unit of work reads 3 only because the
            // method stored the change itself.
            using (var uow = _host.NewUnitOfWork())
                Assert.Equal(3, uow.ItartRepo.GetQuery().Single(i => i.articuloID == "DSW-A8").cantcruza);
        }
    }
}
