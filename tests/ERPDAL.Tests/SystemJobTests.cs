/*
 * Tests system jobs on the shared database: a cheque's state changes and their flow rows, closing
 * a cash shift, the document types a PDA gets through its groups, imported invoice sheets and
 * annulled files, and user and business process listings. The cheque and shift tests write through
 * one unit of work and read back through fresh ones. The others assert within a single unit of
 * work.
 */
using ERP.Constants;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class SystemJobTests
    {
        private readonly DalHost _host;

        public SystemJobTests(DalHost host) => _host = host;

        [Fact]
        public void Cheque_KeepsAFlowRowForEachChangeOfState()
        {
            Guid id;
            using (var uow = _host.NewUnitOfWork())
            {
                // Nuevo gives a cheque whose chequeID is kept after saving for the later units of
                // work.
                var che = uow.ChequeRepo.Nuevo();
                che.estado = "Emitido";
                uow.ChequeRepo.Add(che);
                uow.Save();
                id = che.chequeID;
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // The change is made by id with a return cause and a note, and the test expects
                // one flow row holding both.
                uow.ChequeRepo.CambiarEstado(id, EstadosCheque.Devuelto.Codigo, causaldevID: 4, observac: "sin fondos");
                uow.Save();
                var che = uow.ChequeRepo.Get(c => c.chequeID == id);
                uow.ChequeRepo.CambiarEstado(che, EstadosCheque.Devuelto.Codigo); // already returned: nothing changes
                // A replacement records no cause (0 in the flow) and builds its note from
                // numexterno.
                uow.ChequeRepo.CambiarEstado(che, EstadosCheque.Reemplazado.Codigo, numexterno: "778");
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Sorting by estado puts Devuelto before Reemplazado. The repeated return added no
                // row, so exactly two rows are expected.
                var flujos = uow.FlujoChequeRepo.GetQuery().OrderBy(f => f.estado).ToList();
                Assert.Equal(new[] { ("Devuelto", 4, "sin fondos"), ("Reemplazado", 0, "Reemplazado por el número de cheque: 778") }, flujos.Select(f => (f.estado, f.causaldevID, f.observac)));
                Assert.Equal("Reemplazado", uow.ChequeRepo.Get(c => c.chequeID == id).estado);
            }
        }

        [Fact]
        public void CashShift_IsClosedAtTheServerTime()
        {
            var turnos = new[] { new turnocaja { id = Guid.NewGuid() }, new turnocaja { id = Guid.NewGuid() } };
            using (var uow = _host.NewUnitOfWork())
            {
                uow.TurnoCajaRepo.Add(turnos);
                uow.Save();
                // Only the second shift is closed, and the first one must stay without
                // fechacierre.
                uow.TurnoCajaRepo.CerrarTurno(turnos[1].id);
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Null(uow.TurnoCajaRepo.GetById(turnos[0].id).fechacierre);
                // Only the date part is compared, against the local clock.
                Assert.Equal(DateTime.Today, uow.TurnoCajaRepo.GetById(turnos[1].id).fechacierre?.Date);
            }
        }

        [Fact]
        public async Task Pda_GetsTheDocumentTypesOfItsGroups()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TipoDocGrupoRepo.Add(new[] { new tipodocgrupo { codigo = "GV", nombre = "Ventas" }, new tipodocgrupo { codigo = "GC", nombre = "Compras" } });
            uow.TipoDocRepo.Add(new[] { new tipodoc { codigo = "PDA1", tipodocgrupoID = "GV" }, new tipodoc { codigo = "PDA2", tipodocgrupoID = "GV" }, new tipodoc { codigo = "PDA3", tipodocgrupoID = "GC" } });
            uow.pdaRepo.Add(new[] { new pda { codigo = "P1", nombre = "Ruta 1", empresaID = 1 }, new pda { codigo = "P2", nombre = "Ruta 2", empresaID = 1 } });
            // The link takes the group entity loaded from the repository, not its code.
            uow.PdaTipoDocGrupoRepo.Add(new pdatipodocgrupo { pdaID = "P1", tipodocgrupo = uow.TipoDocGrupoRepo.GetById("GV") });
            uow.Save();

            // P1 reaches PDA1 and PDA2 through group GV. PDA3 belongs to GC, which is not linked.
            // The result is sorted because its order is not part of the check.
            Assert.Equal(new[] { "PDA1", "PDA2" }, (await uow.pdaRepo.GetTipdocIDsByPda("P1")).OrderBy(c => c));
            // P2 has no groups, so it gets no document types.
            Assert.Empty(await uow.pdaRepo.GetTipdocsByPda("P2"));
            Assert.Equal("Ruta 2", Assert.Single(uow.pdaRepo.GetPdaResults("P2")).nombre);
        }

        [Fact]
        public void ImportedInvoices_AreListedByFileAndSheet_AndFilesAreAnnulled()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TmpFacturasRepo.Add(new[]
            {
                new tmpfacturas { archivo = "ventas.xlsx", hoja = "enero" }, new tmpfacturas { archivo = "ventas.xlsx", hoja = "enero" },
                new tmpfacturas { archivo = "ventas.xlsx", hoja = "febrero" }
            });
            var archivos = new[] { new archivo { nombre = "contrato.pdf" }, new archivo { nombre = "rut.pdf" } };
            uow.ArchivoRepo.Add(archivos);
            uow.Save();

            Assert.Equal(2, uow.TmpFacturasRepo.GetTmpfacturas("ventas.xlsx", "enero").Count);
            // The imported list has one entry per file and sheet, so the two enero rows count
            // once.
            Assert.Equal(new[] { "enero", "febrero" }, uow.TmpFacturasRepo.GetArchivosImportados().Select(a => a.Hoja).OrderBy(h => h));

            // No Save follows, so the query expects Anular to store the annulment itself.
            uow.ArchivoRepo.Anular(archivos[1].id);
            Assert.Equal(new[] { "rut.pdf" }, uow.ArchivoRepo.GetQuery().Where(a => a.anulado).Select(a => a.nombre));
        }

        [Fact]
        public void UsersAndBusinessProcesses_AreListedAndSearched()
        {
            using var uow = _host.NewUnitOfWork();
            uow.UsuarioRepo.Add(new[]
            {
                new usuario { nombre = "usr-activo", tipo = "S" }, new usuario { nombre = "usr-inactivo", tipo = "S", inactivo = true },
                new usuario { nombre = "usr-rol", tipo = "R" }
            });
            uow.ProceNegocioRepo.Add(new[] { new procenegocio { codigo = "PN-COM", nombre = "Compras" }, new procenegocio { codigo = "PN-VEN", nombre = "Ventas nacionales" } });
            uow.Save();

            // Plain GetUsuarios lists only the active S-type user. The prefix filter ignores users
            // from other tests.
            Assert.Equal(new[] { "usr-activo" }, uow.UsuarioRepo.GetUsuarios().Select(u => u.nombre).Where(n => n.StartsWith("usr-")));
            // With both flags set, the inactive user and the R-type user are listed as well.
            Assert.Equal(3, uow.UsuarioRepo.GetUsuarios(true, true).Count(u => u.nombre.StartsWith("usr-")));
            // The search matches a word of the name here, and a code in the next check.
            Assert.Equal("PN-VEN", Assert.Single(uow.ProceNegocioRepo.GetResBusquedaPor("nacionales")).codigo);
            Assert.Equal("Compras", Assert.Single(uow.ProceNegocioRepo.GetResBusquedaPor("PN-COM")).nombre);
        }
    }
}
