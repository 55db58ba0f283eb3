/*
 * Tests payroll and sales calculations of the data layer against the shared database: vacation
 * days, promotions in force, contracts taken into a payroll period with their salaries and worked
 * hours, prices with substitute lists, sales goals, copying a payroll concept, accrued social
 * benefits, and commission and sales objective results. Most tests add rows, save and query within
 * one unit of work. The promotion and concept tests reopen units, so their reads come from the
 * database. Results of queries that scan all rows are filtered to the test's own codes or contract
 * number before asserting.
 */
using ERP.Constants;
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class PayrollAndSalesTests
    {
        private readonly DalHost _host;

        public PayrollAndSalesTests(DalHost host) => _host = host;

        [Fact]
        public void Vacations_AccrueFifteenDaysAYearSinceTheLastPaidVacation()
        {
            using var uow = _host.NewUnitOfWork();
            // The last paid vacation, 360 days back, is the starting point: 15 days per 360 days
            // gives 15.
            var contrato = new contrato { fechaini = DateTime.Today.AddDays(-720), fvacacionpagas = DateTime.Today.AddDays(-360) };
            Assert.Equal(15m, uow.NovedadRepo.CalcularDiasAcumVacaciones(contrato));

            contrato.fvacacionpagas = null; // without paid vacations the contract start counts
            // From the contract start, 720 days back, 30 days accrue.
            Assert.Equal(30m, uow.NovedadRepo.CalcularDiasAcumVacaciones(contrato));
            // Accepted with 30 against 15, and rejected with 10 against 15.
            Assert.True(uow.NovedadRepo.ValidarDiasVacacionesATomar(30, 15));
            Assert.False(uow.NovedadRepo.ValidarDiasVacacionesATomar(10, 15));
        }

        [Fact]
        public async Task Promotions_InForceAreThoseActiveForTheDateAndHour()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.PromocionRepo.Add(new[]
                {
                    new promocion { nombre = "Todo el dia", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31) },
                    new promocion { nombre = "Hora feliz", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31), horaini = new TimeSpan(17, 0, 0), horafin = new TimeSpan(19, 0, 0) },
                    new promocion { nombre = "Inactiva", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31), inactivo = true },
                    new promocion { nombre = "Abril", fechaini = new DateTime(2032, 4, 1), fechafin = new DateTime(2032, 4, 30) }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // At 10:00 on Mar 10, only the promotion without hours applies. The inactive
                // promotion and the April one are not returned.
                var manana = await uow.PromocionRepo.GetPromocionesVigentesAsync(new DateTime(2032, 3, 10), new TimeSpan(10, 0, 0));
                Assert.Equal(new[] { "Todo el dia" }, manana.Select(p => p.nombre));

                var tarde = await uow.PromocionRepo.GetPromocionesVigentesAsync(new DateTime(2032, 3, 10), new TimeSpan(18, 0, 0));
                // At 18:00 the 17:00–19:00 promotion is in force too, and the list is compared in
                // this order.
                Assert.Equal(new[] { "Todo el dia", "Hora feliz" }, tarde.Select(p => p.nombre));
            }
        }
        [Fact]
        public void PayrollContracts_OfThePeriodGetTheirSalariesAdjustmentsAndWorkedHours()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new[] { new tercero { id = "NOM-E1", nombrecompleto = "Ana" }, new tercero { id = "NOM-E2", nombrecompleto = "Luis" } });
            // The periodicity's 15 days become the DiasPeriocidad of each contract.
            uow.PeriocidadNominaRepo.Add(new periocidadnomina { codigo = 15, nombre = "Quincenal", dias = 15 });
            uow.NominaRepo.Add(new nomina { codigo = "NQ", nombre = "Quincenal", periocidadnominaID = 15 });
            var pn = new periodonomi { periocidadnominaID = 15, fechainicio = new DateTime(2037, 1, 1), fechafin = new DateTime(2037, 1, 15) };
            uow.PeriodoNomiRepo.Add(pn);
            // c1 covers the whole Jan 1–15 period.
            var c1 = new contrato { terceroID = "NOM-E1", nominaID = "NQ", empresaID = 1, estado = "A", fechaini = new DateTime(2036, 6, 1), fechafin = new DateTime(2037, 12, 31), horasturnolaboral = 8, horasmeslaboral = 240, diasmeslaboral = 30, horasturnolaboralapagar = 8, diasvaca = 15, diasparavaca = 360 };
            // c2 runs only from Jan 10 to Jan 12, inside the period.
            var c2 = new contrato { terceroID = "NOM-E2", nominaID = "NQ", empresaID = 1, estado = "A", fechaini = new DateTime(2037, 1, 10), fechafin = new DateTime(2037, 1, 12), horasturnolaboral = 8, horasmeslaboral = 240, diasmeslaboral = 30, horasturnolaboralapagar = 8, diasvaca = 15, diasparavaca = 360 };
            // c3, with estado R and ended in 2036, must not be taken.
            var c3 = new contrato { terceroID = "NOM-E2", nominaID = "NQ", empresaID = 1, estado = "R", fechaini = new DateTime(2035, 1, 1), fechafin = new DateTime(2036, 5, 31), horasturnolaboral = 8, horasmeslaboral = 240, diasmeslaboral = 30, horasturnolaboralapagar = 8, diasvaca = 15, diasparavaca = 360 };
            uow.ContratoRepo.Add(new[] { c1, c2, c3 });
            // Saved before the salary rows, which need the generated contract ids.
            uow.Save();
            uow.HistoSalarioRepo.Add(new[]
            {
                new histosalario { contratoID = c1.id, fechadesde = new DateTime(2036, 6, 1), salfacprest = 2000m, empresaID = 1 },
                new histosalario { contratoID = c2.id, fechadesde = new DateTime(2037, 1, 10), salfacprest = 1500m, empresaID = 1 }
            });
            uow.Save();

            // pn is passed both by its id and as the row itself, together with its start and end
            // dates.
            var cts = uow.ContratoRepo.GetContratosNomina(6, false, "NO", pn.fechainicio, pn.fechafin, periodonominaID: pn.id, nomiID: "NQ", periodoNomi: pn);
            // Only c1 and c2 come back, each with its salary of 2000 or 1500 and 15 days of
            // periodicity.
            Assert.Equal(new[] { ("Ana", 2000m, 15m), ("Luis", 1500m, 15m) }, cts.OrderBy(c => c.nomempleado).Select(c => (c.nomempleado, c.salfacprestAplica, c.DiasPeriocidad)));
            // Each contract's final adjustment info is loaded and belongs to that contract.
            Assert.All(cts, c => Assert.Equal(c.id, c.InfoAjusteFinal.contratoID));

            // Creates the base worked hours of the period for the contracts just loaded, so it
            // needs cts from the call above.
            uow.HorasLabRepo.FnCrearHorasLaboralesBase(6, false, pn.id, cts);
            // c1: 15 days × 8 hours = 120.
            Assert.Equal(120m, uow.HorasLabRepo.GetContratoHorasLabDTO(pn.id, c1.id).Sum(h => h.canthoraslab));
            // c2: Jan 10 to Jan 12 is 3 days × 8 hours = 24.
            Assert.Equal(24m, uow.HorasLabRepo.GetContratoHorasLabDTO(pn.id, c2.id).Sum(h => h.canthoraslab)); // three days of contract
        }
        [Fact]
        public void PayrollContracts_WithoutThePeriodRow_AreTheEmployeesContractsInForceBetweenTheDates()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new[] { new tercero { id = "NOM-EVA", nombrecompleto = "Eva" }, new tercero { id = "NOM-IVAN", nombrecompleto = "Iván" } });
            uow.NominaRepo.Add(new nomina { codigo = "NM4", nombre = "Mensual" });
            // Builds a contract of NM4 for one person, running from Jan 1 of the first year to Dec
            // 31 of the last.
            contrato C(string tercero, int desde, int hasta) => new contrato { terceroID = tercero, nominaID = "NM4", empresaID = 1, estado = "A", fechaini = new DateTime(desde, 1, 1), fechafin = new DateTime(hasta, 12, 31), horasturnolaboral = 8, horasmeslaboral = 240, diasmeslaboral = 30, horasturnolaboralapagar = 8, diasvaca = 15, diasparavaca = 360 };
            var vigente = C("NOM-EVA", 2094, 2094);
            // Eva has contracts for 2092–2093, 2094 and 2095, and Iván one for 2094.
            uow.ContratoRepo.Add(new[] { vigente, C("NOM-EVA", 2092, 2093), C("NOM-EVA", 2095, 2095), C("NOM-IVAN", 2094, 2094) });
            uow.Save();

            // No period row is passed, so the July 2094 dates and the terceroID filter decide.
            // Only Eva's 2094 contract overlaps that month.
            var cts = uow.ContratoRepo.GetContratosNomina(6, false, "NO", new DateTime(2094, 7, 1), new DateTime(2094, 7, 31), nomiID: "NM4", CargarInfoAjusteFinal: false, terceroID: "NOM-EVA");
            Assert.Equal(vigente.id, Assert.Single(cts).id);
        }
        [Fact]
        public void Prices_ComeFromTheListOrItsSubstituteWhenRestricted()
        {
            using var uow = _host.NewUnitOfWork();
            uow.ArticuloRepo.Add(new[] { new articulo { codigo = "PRC-A", nombre = "Arroz" }, new articulo { codigo = "PRC-B", nombre = "Frijol" } });
            // L1 names L2 as its substitute list, and L2 names none.
            uow.ListPrecioRepo.Add(new[] { new listprecio { codigo = "PRC-L1", nombre = "Mayorista", listpresustID = "PRC-L2", comun = true }, new listprecio { codigo = "PRC-L2", nombre = "Detal", comun = true } });
            uow.PrecioRepo.Add(new[]
            {
                new precio { articuloID = "PRC-A", listprecioID = "PRC-L1", valor = 900m, valormiva = 1071m, restric = true },
                new precio { articuloID = "PRC-A", listprecioID = "PRC-L2", valor = 1000m, valormiva = 1190m },
                new precio { articuloID = "PRC-B", listprecioID = "PRC-L1", valor = 500m, valormiva = 595m }
            });
            uow.Save();

            // With the second argument false, the price without VAT is used: 1000 from L2, not the
            // restricted 900 from L1.
            Assert.Equal(1000m, uow.PrecioRepo.ObtenerPrecio("PRC-A", false, "PRC-L1", null));   // restricted in L1: the substitute list's price
            Assert.Equal(595m, uow.PrecioRepo.ObtenerPrecio("PRC-B", true, "PRC-L1", null));     // POS price includes VAT
            // L2 has no PRC-B price and no substitute list to fall back on, so 0 is returned.
            Assert.Equal(0m, uow.PrecioRepo.ObtenerPrecio("PRC-B", false, "PRC-L2", null));      // no price in that list
            // Both lists holding PRC-A are listed, the restricted one included.
            Assert.Equal(new[] { "Detal", "Mayorista" }, uow.PrecioRepo.GetPreciosBuscArtResults("PRC-A", 0).Select(p => p.nomlistprecio).OrderBy(n => n));
        }

        [Fact]
        public async Task Goals_ListTheItemsOfThePeriodsMonth()
        {
            using var uow = _host.NewUnitOfWork();
            var meta = new meta { nombre = "Ventas marzo", clasemeta = ClaseMeta.Ventas, dimensionmeta = DimensionMeta.Vendedor };
            // Two March items, for V1 and V2, and one April item for V1.
            meta.metaitems.Add(new metaitem { vendedorID = "V1", fdesde = new DateTime(2040, 3, 1), fhasta = new DateTime(2040, 3, 31), valormeta = 100m });
            meta.metaitems.Add(new metaitem { vendedorID = "V2", fdesde = new DateTime(2040, 3, 1), fhasta = new DateTime(2040, 3, 31), valormeta = 80m });
            meta.metaitems.Add(new metaitem { vendedorID = "V1", fdesde = new DateTime(2040, 4, 1), fhasta = new DateTime(2040, 4, 30), valormeta = 120m });
            uow.MetaRepo.Add(meta);
            uow.Save();

            // The goal is looked up by its id as a string. Mar 15 falls in the March items, and a
            // single result is expected.
            var r = Assert.Single(await uow.MetaRepo.GetMetaResults(meta.id.ToString(), new DateTime(2040, 3, 15)));
            // The enum values come back as their names.
            Assert.Equal(("Ventas", "Vendedor"), (r.NombreClaseMeta, r.NombreDimensionMeta));
            // Only the March items are included, so V1's April item is not.
            Assert.Equal(new[] { "V1", "V2" }, r.MetaitemsResult.Select(m => m.VendedorID).OrderBy(v => v));
        }
        [Fact]
        public void PayrollConcept_IsDuplicatedWithItsAccounts()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                var origen = new conceptonomina { codigo = "CN-SAL", nombre = "Salario", clase = "D" };
                // Two account rows that the copy must carry.
                origen.ctasconceptonomis.Add(new ctasconceptonomi { ctadebitoID = 510506, ctacreditoID = 250505, areacostoID = 1 });
                origen.ctasconceptonomis.Add(new ctasconceptonomi { ctadebitoID = 720506, ctacreditoID = 250505, areacostoID = 2 });
                uow.ConceptoNominaRepo.Add(origen);
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // No Save is called in this unit of work. The next one still finds the copy, so
                // Duplicar writes it to the database itself.
                uow.ConceptoNominaRepo.Duplicar(uow.ConceptoNominaRepo.GetById("CN-SAL"), "CN-SAL2", "Salario integral");
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var copia = uow.ConceptoNominaRepo.GetById("CN-SAL2");
                Assert.Equal(("Salario integral", "D"), (copia.nombre, copia.clase));
                // The copy has both debit accounts, 510506 and 720506.
                Assert.Equal(new[] { 510506, 720506 }, uow.GetRepositoryEF<ctasconceptonomi>().GetQuery().Where(c => c.conceptonominaID == "CN-SAL2").Select(c => c.ctadebitoID).OrderBy(c => c));
                // The original keeps its two rows, so they were copied, not moved.
                Assert.Equal(2, uow.GetRepositoryEF<ctasconceptonomi>().Count(c => c.conceptonominaID == "CN-SAL"));
            }
        }
        [Fact]
        public async Task SocialBenefits_AreAccruedByYearOrSemesterUpToTheDate()
        {
            // A contract number used only to filter these rows; no contrato row is created for it.
            const int contrato = 880001;
            using var uow = _host.NewUnitOfWork();
            // Builds a benefit row dated the 28th of the month with 30 days. The subtype is "NO"
            // unless one is given.
            itprestacionsocial P(string clase, int año, int mes, decimal valor, string subtipo = "NO") => new itprestacionsocial { claseconcepto = clase, subtipodoc = subtipo, fecha = new DateTime(año, mes, 28), contratoID = contrato, empresaID = 1, valor = valor, dias = 30 };
            string ces = ClaseConceptoNomina.CesantiasCausadas.Codigo, prima = ClaseConceptoNomina.PrimaCausada.Codigo;
            uow.ItprestacionsocialRepo.Add(new[]
            {
                P(ces, 2048, 2, 100m), P(ces, 2048, 3, 100m), P(ces, 2049, 1, 50m), P(ClaseConceptoNomina.InteresesCesantiasCausados.Codigo, 2048, 3, 12m),
                P(ces, 2048, 4, 999m, SubTiposNomina.ConsolidarPrestaciones.Codigo), P(prima, 2048, 3, 60m), P(prima, 2048, 8, 70m)
            });
            uow.Save();

            // Up to Dec 31, 2048: severance is 100 + 100 = 200 over 60 days. The 2049 row is after
            // the date, and the 999 consolidation row is not counted. The interest row stays
            // separate, with 12 and 30 days.
            var cesantias = (await uow.ItprestacionsocialRepo.GetItprestacionsocialCeIcAsync(new DateTime(2048, 12, 31))).Where(r => r.ContratoID == contrato).OrderBy(r => r.Valor);
            Assert.Equal(new[] { (12m, 30m), (200m, 60m) }, cesantias.Select(r => (r.Valor, r.Dias)));
            // Bonus rows are grouped by semester: March goes to Jun 30 with 60, and August goes to
            // Dec 31 with 70.
            var primas = (await uow.ItprestacionsocialRepo.GetItprestacionsocialPrAsync(new DateTime(2048, 12, 31))).Where(r => r.ContratoID == contrato).OrderBy(r => r.Fecha);
            Assert.Equal(new[] { (new DateTime(2048, 6, 30), 60m), (new DateTime(2048, 12, 31), 70m) }, primas.Select(r => (r.Fecha, r.Valor)));
        }
        [Fact]
        public void CommissionResults_AndSalesObjectives_OfTheMonthBefore()
        {
            using var uow = _host.NewUnitOfWork();
            // The seller's idpadre comes back in each commission result.
            uow.TerceroRepo.Add(new tercero { id = "COM-V", nombrecompleto = "Vendedora", idpadre = "COM-JEFE" });
            uow.ResulComiRepo.Add(new[]
            {
                new resulcomi { terceroID = "COM-V", fechaini = new DateTime(2050, 1, 1), fechafin = new DateTime(2050, 1, 31) },
                new resulcomi { terceroID = "COM-V", fechaini = new DateTime(2050, 2, 1), fechafin = new DateTime(2050, 2, 28) }
            });
            uow.ObjVenResultadoRepo.Add(new[]
            {
                new objvenresultado { vendedorID = "COM-V", fecha = new DateTime(2050, 1, 15), tipomedida = "1" },
                new objvenresultado { vendedorID = "COM-V", fecha = new DateTime(2050, 1, 16), tipomedida = "2" },
                new objvenresultado { vendedorID = "COM-V", fecha = new DateTime(2050, 2, 15), tipomedida = "1" }
            });
            uow.Save();

            var periodo = new PeriodoNomiDTO { fechainicio = new DateTime(2050, 2, 1), fechafin = new DateTime(2050, 2, 15) };
            // With false, the result of the month before the Feb 1–15 period is returned: the
            // January one, ending Jan 31, with the seller's idpadre.
            var previo = Assert.Single(uow.ResulComiRepo.GetResulcomiDTO(periodo, false), r => r.resulcomi.terceroID == "COM-V");
            Assert.Equal((new DateTime(2050, 1, 31), "COM-JEFE"), (previo.resulcomi.fechafin, previo.idpadre));
            // With true, the result of the period's own month, February, is returned.
            Assert.Equal(new DateTime(2050, 2, 28), Assert.Single(uow.ResulComiRepo.GetResulcomiDTO(periodo, true), r => r.resulcomi.terceroID == "COM-V").resulcomi.fechafin);

            // Objectives of the sales commission type for Feb 10: only the Jan 15 row is expected.
            // The Jan 16 row, with another measure type, and the February row are not.
            var metas = uow.ObjVenResultadoRepo.GetMetasDTOs(TipoComision.Venta.Codigo, null, true, new DateTime(2050, 2, 10)).Where(m => m.objvenresultado.vendedorID == "COM-V");
            Assert.Equal(new DateTime(2050, 1, 15), Assert.Single(metas).objvenresultado.fecha);
        }
    }
}
