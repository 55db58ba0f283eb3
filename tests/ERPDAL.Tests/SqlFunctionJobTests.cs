/*
 * Checks four repository jobs: the zones of a seller found through its clients, a payroll document
 * list by ids, the mailing of customer balances, and the CRM incident search. Each test stores its
 * rows in one unit of work, saves, and asserts on the repository result in that same unit of work.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>Jobs that run through the database's own functions and procedures (005_ERPDAL/sql/ERPDAL.sql).</summary>
    [Collection("dal")]
    public class SqlFunctionJobTests
    {
        private readonly DalHost _host;

        /// <summary>
        /// xUnit injects the shared DalHost from the 'dal' collection.
        /// </summary>
        public SqlFunctionJobTests(DalHost host) => _host = host;

        [Fact]
        public void Zones_OfASellerAreThoseOfItsClients()
        {
            using var uow = _host.NewUnitOfWork();
            uow.ZonaRepo.Add(new[] { new zona { codigo = "ZN", nombre = "Norte" }, new zona { codigo = "ZS", nombre = "Sur" }, new zona { codigo = "ZC", nombre = "Centro" } });
            uow.clienteRepo.Add(new[]
            {
                new cliente { id = "ZCL1", zonaID = "ZS", vendedorID = "ZV1" }, new cliente { id = "ZCL2", zonaID = "ZN", vendedorID = "ZV1" },
                new cliente { id = "ZCL3", zonaID = "ZS", vendedorID = "ZV1" }, new cliente { id = "ZCL4", zonaID = "ZC", vendedorID = "ZV2" }
            });
            uow.Save();

            // ZV1's clients sit in Sur, Norte and Sur again, so the result is the two distinct
            // zones, ordered by name.
            Assert.Equal(new[] { "Norte", "Sur" }, uow.ZonaRepo.GetZonaResults("ZV1").Select(z => z.nombre));
            // Without a seller, every zone is listed, and the test expects exactly these three.
            Assert.Equal(new[] { "Centro", "Norte", "Sur" }, uow.ZonaRepo.GetZonaResults().Select(z => z.nombre));
            Assert.Equal("Sur", Assert.Single(uow.ZonaRepo.GetZonaResults2(zonaID: "ZS")).nombre);
            Assert.Empty(uow.ZonaRepo.GetZonaResults2()); // nothing asked, nothing searched
        }

        [Fact]
        public async Task PayrollExport_ListsTheDocumentsAsked()
        {
            using var uow = _host.NewUnitOfWork();
            // All three documents share the same type, date and total of 1000 and differ only by
            // number.
            var docs = new[] { "NE-1", "NE-2", "NE-3" }.Select(n => new documento { tipo = "NE", numero = n, fecha = new DateTime(2034, 1, 31), empresaID = 1, vrtotal = 1000m }).ToList();
            uow.DocumentoRepo.Add(docs);
            uow.Save();

            // The id -5 matches no document and is skipped. The two existing ids come back as NE-1
            // and NE-3.
            var lista = await uow.DocumentoRepo.GetDocumentosNomina(new List<int> { docs[0].id, docs[2].id, -5 });
            Assert.Equal(new[] { "NE-1", "NE-3" }, lista.Select(d => d.Numero));
            Assert.All(lista, d => Assert.Equal(1000m, d.Vrtotal));
        }

        [Fact]
        public async Task Circularisation_MailsEachClientItsOpenInvoicesWithItsSeller()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new[]
            {
                new tercero { id = "CIR-A", nombrecompleto = "Cliente A", email = "a@cli.test" }, new tercero { id = "CIR-B", nombrecompleto = "Cliente B", email = "b@cli.test" },
                new tercero { id = "CIR-V", nombrecompleto = "Vendedor", email = "v@ven.test" }
            });
            // The invoices are saved first so their generated ids can be used as docrelaID on the
            // receipt lines.
            var fa = new documento { tipo = "FV", numero = "CIR-1", fecha = new DateTime(2035, 2, 1), fechavcto = new DateTime(2035, 3, 1), empresaID = 1, terceroID = "CIR-A", vendedorID = "CIR-V" };
            var fb = new documento { tipo = "FV", numero = "CIR-2", fecha = new DateTime(2035, 2, 3), fechavcto = new DateTime(2035, 3, 3), empresaID = 1, terceroID = "CIR-B", vendedorID = "CIR-V" };
            uow.DocumentoRepo.Add(new[] { fa, fb });
            uow.Save();
            var rc = new documento { tipo = "RC", numero = "CIR-3", fecha = new DateTime(2035, 2, 10), empresaID = 1, terceroID = "CIR-A" };
            rc.itcontabs = new List<itcontab>
            {
                new itcontab { cuentaID = "130505", terceroID = "CIR-A", credito = 400m, docrelaID = fa.id }, // part of A's invoice
                new itcontab { cuentaID = "130505", terceroID = "CIR-B", credito = 500m, docrelaID = fb.id }  // all of B's invoice
            };
            // The invoices' receivable lines are attached after the first save and stored with the
            // receipt in the next one.
            fa.itcontabs = new List<itcontab> { new itcontab { cuentaID = "130505", terceroID = "CIR-A", debito = 1000m }, new itcontab { cuentaID = "4135", terceroID = "CIR-A", credito = 1000m } };
            fb.itcontabs = new List<itcontab> { new itcontab { cuentaID = "130505", terceroID = "CIR-B", debito = 500m } };
            uow.DocumentoRepo.Add(rc);
            uow.Save();

            // The arguments are the date range, the account prefix 1305 that covers 130505, and
            // two texts.
            var correos = await uow.DocumentoRepo.GetDocumentoCircularizacionClienteAsync(new DateTime(2035, 1, 1), new DateTime(2035, 12, 31), "1305", "Saldo", "Su saldo");
            var c = Assert.Single(correos);
            // A's invoice is 1000 debit less 400 credited by the receipt, which leaves 600, so it
            // is listed with its due date and the seller's mail. B's 500 less 500 leaves nothing,
            // so no row is expected for it.
            Assert.Equal(("CIR-A", "CIR-1", 600m, "a@cli.test", "v@ven.test", new DateTime(2035, 3, 1)), (c.terceroId, c.Numero, c.Saldo, c.correoTercero, c.correoVendedor, c.fechaVencimiento));
        }

        [Fact]
        public void CrmIncidents_AreSearchedByWordAndStateOpenOnesFirst()
        {
            using var uow = _host.NewUnitOfWork();
            uow.UsuarioRepo.Add(new usuario { nombre = "Soporte", nombrecorto = "sop" });
            uow.Save();
            // The generated id is read back by the short name so the incidents and the follow-up
            // can reference the user.
            int usu = uow.UsuarioRepo.Get(u => u.nombrecorto == "sop").id;
            uow.IncidenciaRepo.Add(new[]
            {
                new incidencia { titulo = "Impresora no imprime", estado = "C", resolucion = "R", clienteID = 9001, logusucreoID = usu, logfechacreo = new DateTime(2036, 1, 2) },
                new incidencia { titulo = "Impresora sin papel", clienteID = 9001, logusucreoID = usu, logfechacreo = new DateTime(2036, 1, 5) },
                new incidencia { titulo = "Pantalla rota", estado = "A", resolucion = "N", clienteID = 9002, logusucreoID = usu, logfechacreo = new DateTime(2036, 1, 6) }
            });
            uow.Save();
            int abierta = uow.IncidenciaRepo.Get(i => i.titulo == "Impresora sin papel").id;
            // There is one follow-up on the open printer incident, which is why its count below is
            // "1".
            uow.SegIncidenciaRepo.Add(new segincidencia { incidenciaID = abierta, usuarioID = usu, fechacreo = DateTime.Today, comentario = "llamar" });
            uow.Save();
            Assert.Equal(("llamar", "sop"), uow.ContactoRepo.GetSegsIncidencia(abierta).Select(s => (s.comentario, s.nomusuario)).Single()); // the contact's follow-ups

            var res = uow.IncidenciaRepo.GetBusquedaRes("Impresora");
            // Open incidents come first. The one with no estado set reads as Abierta and No
            // resuelta, and the closed one follows. The follow-up count comes back as a string.
            Assert.Equal(new[] { ("Impresora sin papel", "Abierta", "No resuelta", "1"), ("Impresora no imprime", "Cerrada", "Resuelta", "0") }, res.Select(r => (r.titulo, r.nomestado, r.nomresolucion, r.cntSegIncidencia)));
            Assert.Equal("Soporte", res[0].nomusucreo);
            // Filtered by client 9002, with state C excluded and an empty tag id, only the screen
            // incident is left.
            Assert.Equal(new[] { "Pantalla rota" }, uow.IncidenciaRepo.GetBusquedaRes(clienteID: 9002, vistaEstadoExclu: "C", tagsdefId: "").Select(r => r.titulo));
        }
    }
}
