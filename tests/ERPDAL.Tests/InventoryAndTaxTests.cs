/*
 * Checks repository calculations against the shared test database: article stock by warehouse and
 * date, withholding limits chosen from a list, the account levels above given codes,
 * change-tracking triggers installed by EnableCTTriggersDB, and the stock of a warehouse and of
 * kit components. Each test writes its rows through a unit of work, calls Save and reads the
 * results back. Every test uses its own article codes and year, so rows written by other tests in
 * the collection stay out of its sums.
 */
using ERP.DAL.POS;
using ERP.Entities;
using ERP.Entities.Results.Payroll;
using Microsoft.Data.SqlClient;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class InventoryAndTaxTests
    {
        private readonly DalHost _host;

        public InventoryAndTaxTests(DalHost host) => _host = host;

        [Fact]
        public void StockBalance_IsEntriesLessIssuesUpToTheDate()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                // Three company 1 movements of SAL-1 in two warehouses, with movimiento true as an
                // entry and false as an issue. A company 2 entry of 99 must not be counted,
                // because the session company is 1.
                uow.ItInventRepo.Add(new[]
                {
                    new itinvent { articuloID = "SAL-1", bodegaID = "B1", empresaID = 1, fecha = new DateTime(2034, 1, 5), movimiento = true, cantidad = 10 },
                    new itinvent { articuloID = "SAL-1", bodegaID = "B2", empresaID = 1, fecha = new DateTime(2034, 1, 6), movimiento = true, cantidad = 4 },
                    new itinvent { articuloID = "SAL-1", bodegaID = "B1", empresaID = 1, fecha = new DateTime(2034, 1, 20), movimiento = false, cantidad = 3 },
                    new itinvent { articuloID = "SAL-1", bodegaID = "B1", empresaID = 2, fecha = new DateTime(2034, 1, 7), movimiento = true, cantidad = 99 }
                });
                uow.Save();
            }

            // A second unit of work reads from the database, not from the first context's tracked
            // entities.
            using (var uow = _host.NewUnitOfWork())
            {
                // All warehouses: 10 + 4 − 3 = 11, with the 99 of company 2 left out.
                Assert.Equal(11m, uow.ArticuloRepo.Saldo("SAL-1", null, new DateTime(2034, 1, 31)));
                // Warehouse B1 alone: 10 − 3 = 7.
                Assert.Equal(7m, uow.ArticuloRepo.Saldo("SAL-1", "B1", new DateTime(2034, 1, 31)));
                Assert.Equal(4m, uow.ArticuloRepo.Saldo("SAL-1", "B2", new DateTime(2034, 1, 31)));
                // An article with no movements gives 0.
                Assert.Equal(0m, uow.ArticuloRepo.Saldo("OTRO", null, new DateTime(2034, 1, 31)));
            }
        }

        [Fact]
        public void WithholdingLimit_IsThePercentageOrTheValueOfTheMatchingClass()
        {
            using var uow = _host.NewUnitOfWork();
            var limites = new List<LimiteResult>
            {
                new LimiteResult { Clase = 1, Subclase = null, EsPorcentaje = true, Limitesup = 40m },
                new LimiteResult { Clase = 1, Subclase = 2, EsPorcentaje = false, Limitesup = 1340m },
                new LimiteResult { Clase = 3, Subclase = null, EsPorcentaje = false, Limitesup = 790m }
            };
            // A percentage limit comes back as a fraction, so 40 becomes 0.40. With no subclass,
            // the class 1 row whose subclass is null is chosen over the subclass 2 row.
            Assert.Equal(0.40m, uow.LimiteRepo.fnReteLimite(limites, 1));
            // Passing subclass 2 picks the row matching both class and subclass, a fixed value of
            // 1340.
            Assert.Equal(1340m, uow.LimiteRepo.fnReteLimite(limites, 1, 2));
            Assert.Equal(790m, uow.LimiteRepo.fnReteLimite(limites, 3));
        }

        [Fact]
        public void AccountHierarchy_ListsEachLevelOnce()
        {
            using var uow = _host.NewUnitOfWork();
            var jerarquia = uow.CuentaRepo.ObtenerJerarquiaCta(new List<string> { "110505001", "110510" });
            // Each code is expanded into its levels of 1, 2, 4 and 6 digits plus itself. The
            // prefixes 1, 11 and 1105 that both codes share appear once, and the list is in
            // ascending order.
            Assert.Equal(new[] { "1", "11", "1105", "110505", "110505001", "110510" }, jerarquia);
            // The major account is the 4-digit level of the code.
            Assert.Equal("1105", uow.CuentaRepo.ExtraerMayor("110505"));
        }

        [Fact]
        public void ChangeTrackingTriggers_AreInstalledOncePerVersion()
        {
            using var cn = new SqlConnection(_host.ConnectionString);
            cn.Open();
            // Installs the triggers at version 3 over a plain connection, outside any unit of
            // work.
            new EnableCTTriggersDB(3, cn).Update();
            using (var uow = _host.NewUnitOfWork())
            {
                uow.ArticuloRepo.Add(new articulo { codigo = "CT-1", nombre = "Nuevo" });
                uow.TerceroRepo.Add(new tercero { id = "CT-T", nombrecompleto = "Tercero CT" });
                uow.Save();
                var articulo = uow.ArticuloRepo.GetById("CT-1");
                articulo.nombre = "Cambiado";
                uow.ArticuloRepo.Update(articulo);
                uow.Save();
                uow.ArticuloRepo.Remove(articulo);
                uow.Save();
            }
            // the triggers logged each change once
            using (var filas = new SqlCommand("SELECT tabla, llave, operacion FROM dbo.ctcambio WHERE llave LIKE 'CT-%' ORDER BY tabla, id", cn))
            using (var r = filas.ExecuteReader())
            {
                var cambios = new List<string>();
                while (r.Read()) cambios.Add($"{r[0]} {r[1]} {r[2]}");
                // Rows are ordered by table, then id, so the three articulo changes come in
                // insert, update, delete order before the tercero insert.
                Assert.Equal(new[] { "articulo CT-1 I", "articulo CT-1 U", "articulo CT-1 D", "tercero CT-T I" }, cambios);
            }

            // Disabling the trigger marks it: if the next Update ran the script again and
            // recreated the trigger, it would come back enabled.
            using (var apagar = new SqlCommand("DISABLE TRIGGER dbo.trCtArticulo ON dbo.articulo", cn))
                apagar.ExecuteNonQuery();
            new EnableCTTriggersDB(3, cn).Update(); // already at version 3: the script does not run again, so the trigger is not made anew
            using var version = new SqlCommand("SELECT dbo.fnParamconfigLeerInt('VersionCTTriggers')", cn);
            // The stored version stays 3.
            Assert.Equal(3, (int)version.ExecuteScalar());
            using var apagado = new SqlCommand("SELECT COUNT(*) FROM sys.triggers WHERE name = 'trCtArticulo' AND is_disabled = 1", cn);
            // Still one disabled trigger, which shows it was not recreated.
            Assert.Equal(1, (int)apagado.ExecuteScalar());
        }
        [Fact]
        public void WarehouseAndKitStock_ListTheBalancesOfTheArticlesAndKitComponents()
        {
            using var uow = _host.NewUnitOfWork();
            // KIT-1 is a kit of one KIT-V and two KIT-Q.
            uow.ArticuloRepo.Add(new[] { new articulo { codigo = "KIT-1", nombre = "Ancheta" }, new articulo { codigo = "KIT-V", nombre = "Vino" }, new articulo { codigo = "KIT-Q", nombre = "Queso" } });
            uow.artkitRepo.Add(new[] { new artkit { kitID = "KIT-1", articuloID = "KIT-V", cantidad = 1 }, new artkit { kitID = "KIT-1", articuloID = "KIT-Q", cantidad = 2 } });
            uow.ItInventRepo.Add(new[]
            {
                new itinvent { articuloID = "KIT-V", bodegaID = "KB", empresaID = 1, fecha = new DateTime(2049, 1, 2), movimiento = true, cantidad = 5 },
                new itinvent { articuloID = "KIT-Q", bodegaID = "KB", empresaID = 1, fecha = new DateTime(2049, 1, 3), movimiento = false, cantidad = 2 }
            });
            uow.Save();

            // Only movements in warehouse KB up to Jan 31 count: an entry of 5 for KIT-V and an
            // issue of 2 for KIT-Q, which leaves −2. The sequence is compared in the order
            // returned, KIT-Q before KIT-V.
            Assert.Equal(new[] { ("KIT-Q", -2m), ("KIT-V", 5m) }, uow.ArticuloRepo.GetSaldosArt("KB", new DateTime(2049, 1, 31)).Select(s => (s.articuloID, s.SaldoCant))); // the warehouse's stock
            // On Jan 1, before the first movement, no article has a balance row.
            Assert.Empty(uow.ArticuloRepo.GetSaldosArt("KB", new DateTime(2049, 1, 1)));
            // Sorted by article name here, so only the contents of the result are compared.
            var saldos = uow.ArticuloRepo.GetSaldosArtKitProd(new DateTime(2049, 1, 31), "KIT-1", "KB").OrderBy(s => s.nomarticulo).ToList();
            // A negative balance such as −2 is returned as it is, not clipped to zero.
            Assert.Equal(new[] { ("Queso", -2m, 2), ("Vino", 5m, 5) }, saldos.Select(s => (s.nomarticulo, s.saldocant, s.cant)));
            // Every row carries the kit's own name.
            Assert.All(saldos, s => Assert.Equal("Ancheta", s.nomkit));
        }
    }
}
