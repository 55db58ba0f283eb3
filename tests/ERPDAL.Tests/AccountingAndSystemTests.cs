/*
 * Exercises the data layer's accounting and system queries against the shared test database:
 * whether a period counts as closed, how the current company's name block and DIAN NIT are read,
 * and how missing periods are generated. Each test writes its rows in one unit of work and saves
 * them. It then reads them back through repository methods, usually in a second, fresh unit of
 * work. The context's current user, role and company are set before the calls that depend on them.
 */
using ERP.DAL.Repositories;
using ERP.DAL;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>
    /// Classes in the "dal" collection run one after another rather than in parallel, and they
    /// share the DalHost that the constructor receives.
    /// </summary>
    [Collection("dal")]
    public class AccountingAndSystemTests
    {
        private readonly DalHost _host;

        public AccountingAndSystemTests(DalHost host) => _host = host;

        [Fact]
        public void ClosedPeriod_IsClosedUnlessTheUserMayManageIt()
        {
            // These hold the generated ids, which are only known after the first unit of work has
            // saved.
            int abierto, cerrado;
            using (var uow = _host.NewUnitOfWork())
            {
                var p1 = new periodos { ano = 2031, mes = 1, cerrado = false, empresaID = 1, fecha = new DateTime(2031, 1, 31) };
                var p2 = new periodos { ano = 2031, mes = 2, cerrado = true, empresaID = 1, fecha = new DateTime(2031, 2, 28) };
                uow.PeriodosRepo.Add(new[] { p1, p2 });
                uow.Save();
                abierto = p1.id;
                cerrado = p2.id;
            }

            // A second unit of work, so the checks run on a new context and not on the one that
            // wrote the rows.
            using (var uow = _host.NewUnitOfWork())
            {
                // User and role must be set before PeriodoCerrado is called, because the
                // permission added below is looked up under id 71, the role id set here.
                uow.DC.CurrentUserId = 70;
                uow.DC.CurrentUserRoleId = 71;
                Assert.False(uow.PeriodosRepo.PeriodoCerrado(abierto));
                Assert.True(uow.PeriodosRepo.PeriodoCerrado(cerrado));

                // the user's role may manage documents of closed periods
                uow.PermisoRepo.Add(new permiso { operacionID = "GestionarDocsPeriodoCerrado", usuarioID = 71, editar = true });
                uow.Save();
                // Once the permission row is saved, the same closed period reads as not closed for
                // this role, while the open one was already false.
                Assert.False(uow.PeriodosRepo.PeriodoCerrado(cerrado));
            }
        }

        [Fact]
        public void Company_NameAndDianNitAreReadForTheCurrentCompany()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.EmpresaRepo.Add(new[]
                {
                    new empresa { id = 41, nombrec = "Comercial Andina", nombre = "Comercial Andina S.A.S.", nit = "900123456", digver = "7", nitdian = "800197268" },
                    new empresa { id = 42, nombrec = "Otra", nombre = "Otra Ltda.", nit = "900000001", digver = "1", nitdian = "800197268" }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Both companies share a DIAN NIT, so the name assertion is what shows that
                // company 41, and not 42, was picked from this setting.
                uow.DC.CurrentTransactionEnterpriseID = 41;
                // Expected layout: short name, full name, then NIT and check digit separated by a
                // space, with the three lines joined by CRLF.
                Assert.Equal("Comercial Andina\r\nComercial Andina S.A.S.\r\n900123456 7", EmpresaRepositoryEF.NombreEmpresa(uow.DC));
                Assert.Equal("800197268", uow.EmpresaRepo.NitDeLaDian());
            }
        }
        [Fact]
        public void MissingPeriods_AreCreatedClosedForTheWholeYearOnce()
        {
            // pooled as in production: the TransactionScope keeps one connection (with Pooling=false each open would need DTC)
            using var uow = new UnitOfWorkEF(DCUtil.CreateOC2(_host.ConnectionString.Replace("Pooling=false", "Pooling=true")));
            // Company 81 has no periods of its own, so the first call must create them.
            uow.DC.CurrentTransactionEnterpriseID = 81;
            // Asking about a date in May 2051 returns true because the missing year is generated
            // on the spot.
            Assert.True(PeriodoRepositoryEF.VerificarExistePeriodo(new DateTime(2051, 5, 10), uow.DC));
            Assert.True(PeriodoRepositoryEF.VerificarExistePeriodo(2051, 8, uow.DC)); // the year is there now
            var año = uow.PeriodosRepo.GetQuery().Where(p => p.ano == 2051 && p.empresaID == 81).ToList();
            Assert.Equal(13, año.Count);                                               // twelve months and the year-end closing
            // Every generated period is stored closed, and exactly one of the thirteen is flagged
            // as the closing period.
            Assert.True(año.All(p => p.cerrado) && año.Count(p => p.escierre) == 1);
            // A year this far back raises ApplicationException instead of creating periods.
            Assert.Throws<ApplicationException>(() => PeriodoRepositoryEF.VerificarExistePeriodo(1979, 1, uow.DC));
        }
    }
}
