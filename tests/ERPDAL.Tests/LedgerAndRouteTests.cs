/*
 * Tests ledger balances, active accounts by type, and seller route programming against the shared
 * database. Rows are written and saved in one unit of work and read back in a fresh one, so the
 * reads come from the database.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class LedgerAndRouteTests
    {
        private readonly DalHost _host;

        public LedgerAndRouteTests(DalHost host) => _host = host;

        [Fact]
        public void AccountBalance_SumsDebitsLessCreditsOfTheAccountAndSubAccountsUpToTheDate()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                // Builds a CC document of company 11 with its ledger items. The number comes from
                // the date's ticks, so documents on different dates get different numbers.
                documento Doc(DateTime fecha, bool anulado, params itcontab[] items) => new documento { tipo = "CC", numero = fecha.Ticks.ToString(), fecha = fecha, empresaID = 11, anulado = anulado, itcontabs = items.ToList() };
                uow.DocumentoRepo.Add(new[]
                {
                    Doc(new DateTime(2036, 1, 10), false, new itcontab { cuentaID = "110505", debito = 1000 }, new itcontab { cuentaID = "4135", credito = 1000 }),
                    Doc(new DateTime(2036, 1, 15), false, new itcontab { cuentaID = "110510", debito = 250 }, new itcontab { cuentaID = "110505", credito = 100 }),
                    Doc(new DateTime(2036, 1, 16), true, new itcontab { cuentaID = "110505", debito = 9999 }),
                    Doc(new DateTime(2036, 2, 1), false, new itcontab { cuentaID = "110505", debito = 500 })
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Switches the session to company 11, since the documents belong to it and not to
                // the default company 1.
                uow.DC.CurrentTransactionEnterpriseID = 11;
                // 110505 up to Jan 31: 1000 debit − 100 credit = 900. The voided 9999 and the
                // February 500 are left out.
                Assert.Equal(900m, uow.CuentaRepo.GetSaldoCuenta("110505", new DateTime(2036, 1, 31)));
                // 1105 takes in its sub-accounts: 900 + 250 from 110510 = 1150.
                Assert.Equal(1150m, uow.CuentaRepo.GetSaldoCuenta("1105", new DateTime(2036, 1, 31)));
                // By Feb 28 the February 500 is added: 1150 + 500 = 1650.
                Assert.Equal(1650m, uow.CuentaRepo.GetSaldoCuenta("1105", new DateTime(2036, 2, 28)));
                // An account with no items gives 0.
                Assert.Equal(0m, uow.CuentaRepo.GetSaldoCuenta("2205", new DateTime(2036, 2, 28)));
            }
        }

        [Fact]
        public void AccountsOfAType_AreTheActiveOnes()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.CuentaRepo.Add(new[]
                {
                    new cuenta { codigo = "11100501", nombre = "Banco uno", tipocta = "Banco" },
                    new cuenta { codigo = "11100502", nombre = "Banco dos", tipocta = "Banco" },
                    new cuenta { codigo = "11100503", nombre = "Banco cerrado", tipocta = "Banco", inactivo = true },
                    new cuenta { codigo = "11050501", nombre = "Caja general", tipocta = "Caja" }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // The inactive bank account is left out. The codes are sorted here, so only the
                // set is checked.
                Assert.Equal(new[] { "11100501", "11100502" }, uow.CuentaRepo.GetCtasPorTipo("Banco").OrderBy(c => c));
                // With one active Caja account, the result is just that account's code.
                Assert.Equal("11050501", uow.CuentaRepo.GetCtasPorTipoJoin("Caja"));
            }
        }

        [Fact]
        public async Task RouteProgramming_ListsTheSellersVisitsInOrderAndTheDayOfARoute()
        {
            int rutaID;
            using (var uow = _host.NewUnitOfWork())
            {
                var ruta = new rutaven { nombre = "Ruta centro", vendedorID = "V-77" };
                uow.RutaVenRepo.Add(ruta);
                // Saved so the generated ruta.id exists before the detail rows refer to it. The
                // details are saved for the same reason before the programming rows.
                uow.Save();
                rutaID = ruta.id;
                var d1 = new rutavendet { rutavenID = ruta.id, clienteID = "C-2", orden = 2 };
                var d2 = new rutavendet { rutavenID = ruta.id, clienteID = "C-1", orden = 1 };
                uow.RutaVenDetRepo.Add(new[] { d1, d2 });
                uow.Save();
                uow.RutaVenProgramacionRepo.Add(new[]
                {
                    new rutavenprogramacion { rutavendetID = d1.id, fechainicio = new DateTime(2037, 3, 2) },
                    new rutavenprogramacion { rutavendetID = d2.id, fechainicio = new DateTime(2037, 3, 2) },
                    new rutavenprogramacion { rutavendetID = d2.id, fechainicio = new DateTime(2037, 3, 20) }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Only the Mar 2 programming falls between Mar 1 and Mar 7, and the Mar 20 one is
                // outside.
                var visitas = await uow.RutaVenProgramacionRepo.GetRutaVenProgramacionDiaByRutaVenIDResults("V-77", new DateTime(2037, 3, 1), new DateTime(2037, 3, 7));
                // C-1 comes first, though it was added second, because its orden is 1.
                Assert.Equal(new[] { "C-1", "C-2" }, visitas.Select(v => v.clienteID));

                var dia = uow.RutaVenRepo.GetRouteDay(new DateTime(2037, 3, 2), rutaID);
                // Rows are filtered to Mar 2 and made distinct before comparing, so the check
                // covers only which clients are on that day.
                Assert.Equal(new[] { "C-1", "C-2" }, dia.Where(v => v.fecha == new DateTime(2037, 3, 2)).Select(v => v.clienteID).Distinct());
            }
        }
    }
}
