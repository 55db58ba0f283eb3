/*
 * Integration tests that seed documents, accounts, contracts and payroll data through one unit of
 * work's repositories, save them, and then assert what the data-access layer's audit, fixed-asset,
 * payroll and worked-hours queries return. Every test opens its own unit of work from the shared
 * DalHost and tags its rows with a code prefix and, mostly, a company number of its own, so rows
 * left by other tests in the same database don't match its filters. Child rows are attached
 * through navigation collections and saved with their document. Where a query needs generated ids,
 * the test saves once, links the rows by id and saves again. Tests that query by company set
 * uow.DC.CurrentTransactionEnterpriseID before the call.
 */
using ERP.Constants;
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>
    /// The "dal" collection makes xUnit run these tests one after another with the other classes of
    /// that collection, and supplies the DalHost instance passed to the constructor.
    /// </summary>
    [Collection("dal")]
    public class AuditAndNoveltyTests
    {
        /// <summary>
        /// Shared host; each test calls NewUnitOfWork on it for a fresh unit of work that it
        /// disposes when the test ends.
        /// </summary>
        private readonly DalHost _host;

        public AuditAndNoveltyTests(DalHost host) => _host = host;

        [Fact]
        public async Task AccountingVsInventory_ListsTheDocumentsWhoseStockCostDiffersFromTheirAccounting()
        {
            const int empresa = 83;
            using var uow = _host.NewUnitOfWork();
            uow.ArticuloRepo.Add(new articulo { codigo = "DIF-A", nombre = "Cemento", tipo = "A" });
            uow.CuentaRepo.Add(new cuenta { codigo = "DIF-1435", nombre = "Inventario", reqartacum = true });
            var fv = new tipodoc { codigo = "DIF-FV", clasedoc = "FV", subtipodoc = "FV" };
            // Builds a verified, inventoried sale whose accounting line credits costoContable to
            // DIF-1435 and whose stock line carries the negated costoInventario, so the two sides
            // agree only when both arguments are equal.
            documento Venta(string n, DateTime fecha, decimal costoContable, decimal costoInventario)
            {
                var d = new documento { tipo = fv.codigo, tipodoc = fv, numero = n, fecha = fecha, empresaID = empresa, inventariado = true, estado = EstadoDocumento.Verificado };
                d.itcontabs.Add(new itcontab { cuentaID = "DIF-1435", articuloID = "DIF-A", bodegaID = "B1", cantidad = 2, credito = costoContable, empresaID = empresa });
                d.itinvents.Add(new itinvent { articuloID = "DIF-A", bodegaID = "B1", cantidad = 2, vrcostototal = -costoInventario, fecha = fecha, clasedoc = "FV", empresaID = empresa });
                return d;
            }
            // Three sales: 50 against 50 agrees, 50 against 40 differs in January, and the same
            // difference dated 1 February falls outside the queried month.
            var cuadrado = Venta("1", new DateTime(2056, 1, 10), 50m, 50m);
            var descuadrado = Venta("2", new DateTime(2056, 1, 11), 50m, 40m);
            var otroMes = Venta("3", new DateTime(2056, 2, 1), 50m, 40m);
            uow.DocumentoRepo.Add(new[] { cuadrado, descuadrado, otroMes });
            uow.Save();
            // Document ids exist only after the first Save, so the stock lines are linked in this
            // second pass and written by another Save.
            foreach (var d in new[] { cuadrado, descuadrado, otroMes })
                d.itinvents.Single().documentID = d.id; // the stock lines name their document in documentID, as the SQL reads them
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // Run before the comparison, in the same unit of work, as the compact-accounting test
            // also does before its processing step.
            await uow.DocumentoRepo.CreateAndFillTmpDocResuContab();
            // For 1 to 31 January, document 1 has 50 = 50 and is left out, and document 2 has 50 ≠
            // 40 and is listed. Document 3 has the same gap but is dated 1 February, so the result
            // is descuadrado's id alone.
            Assert.Equal(new[] { descuadrado.id }, await uow.DocumentoRepo.GetDocumentsWithDiferencesBetweenInventoredAndAccountingResults(new DateTime(2056, 1, 1), new DateTime(2056, 1, 31)));
        }

        [Fact]
        public async Task AccountingVsInventorySummary_ListsPerDocumentTheTotalsThatDiffer_AndWhetherToRepost()
        {
            const int empresa = 85;
            using var uow = _host.NewUnitOfWork();
            var periodo = new periodos { ano = 2057, mes = 1, empresaID = empresa };
            uow.PeriodosRepo.Add(periodo);
            uow.CuentaRepo.Add(new cuenta { codigo = "RES-1435", reqartacum = true });
            uow.TipoDocRepo.Add(new tipodoc { codigo = "RES-FV", clasedoc = "FV", subtipodoc = "FV" });
            // The period, account and type are saved first, so periodo.id is known when the
            // documents' periodoID is set and the type code RES-FV already exists.
            uow.Save();
            // Each sale carries three views of one cost: a credit of costoContable on RES-1435, a
            // stock line of −costoInventario and an article line of +costoInventario.
            documento Venta(string n, decimal costoContable, decimal costoInventario)
            {
                var d = new documento { tipo = "RES-FV", numero = n, fecha = new DateTime(2057, 1, 10), empresaID = empresa, inventariado = true, periodoID = periodo.id, estado = EstadoDocumento.Verificado };
                d.itcontabs.Add(new itcontab { cuentaID = "RES-1435", credito = costoContable, empresaID = empresa });
                d.itinvents.Add(new itinvent { articuloID = "RES-A", vrcostototal = -costoInventario, empresaID = empresa, fecha = d.fecha });
                d.itarts.Add(new itart { articuloID = "RES-A", vrcostototal = costoInventario });
                return d;
            }
            var cuadrada = Venta("1", 50m, 50m);
            var descuadrada = Venta("2", 50m, 40m);
            uow.DocumentoRepo.Add(new[] { cuadrada, descuadrada });
            uow.Save();
            foreach (var d in new[] { cuadrada, descuadrada })
                d.itinvents.Single().documentID = d.id;
            uow.Save();
            uow.DC.CurrentTransactionEnterpriseID = empresa;

            // No CreateAndFillTmpDocResuContab call precedes this query. Only the 50 against 40
            // document comes back; the 50 against 50 one is left out.
            var r = Assert.Single(await uow.DocumentoRepo.GetDocumentsWithDiferencesBetweenInventoredAndAccountingSummarizedResults(new DateTime(2057, 1, 1), new DateTime(2057, 1, 31), 10, new DateTime(2057, 1, 1)));
            // The values follow the line signs: a credit of 50 shows as ValorContable −50, the
            // stock line's −40 as ValorInventario −40, and the article line's +40 as ValorItart
            // 40.
            Assert.Equal((descuadrada.id, -50m, -40m, 40m), (r.DocumentoID, r.ValorContable, r.ValorInventario, r.ValorItart));
            Assert.True(r.ReContabilizar);
            // Inventariado comes back false even though the document was saved with inventariado =
            // true.
            Assert.False(r.Inventariado);
        }

        [Fact]
        public async Task AccountingVsInventorySummary_ListsADocumentWithoutArticleLines()
        {
            const int empresa = 187;
            using var uow = _host.NewUnitOfWork();
            var periodo = new periodos { ano = 2093, mes = 1, empresaID = empresa };
            uow.PeriodosRepo.Add(periodo);
            uow.CuentaRepo.Add(new cuenta { codigo = "RSN-1435", reqartacum = true });
            uow.TipoDocRepo.Add(new tipodoc { codigo = "RSN-NT", clasedoc = "NT", subtipodoc = "NT" });
            uow.Save();
            // A document with only an accounting line and no stock or article lines.
            var d = new documento { tipo = "RSN-NT", numero = "1", fecha = new DateTime(2093, 1, 10), empresaID = empresa, inventariado = true, periodoID = periodo.id, estado = EstadoDocumento.Verificado };
            d.itcontabs.Add(new itcontab { cuentaID = "RSN-1435", debito = 30m, empresaID = empresa });
            uow.DocumentoRepo.Add(d);
            uow.Save();
            uow.DC.CurrentTransactionEnterpriseID = empresa;

            var r = Assert.Single(await uow.DocumentoRepo.GetDocumentsWithDiferencesBetweenInventoredAndAccountingSummarizedResults(new DateTime(2093, 1, 1), new DateTime(2093, 1, 31), 10, new DateTime(2093, 1, 1)));
            // The debit of 30 shows as ValorContable 30 and the absent stock and article lines
            // show as zeros, so a document with nothing but accounting is still reported.
            Assert.Equal((d.id, 30m, 0m, 0m), (r.DocumentoID, r.ValorContable, r.ValorInventario, r.ValorItart));
        }

        [Fact]
        public void FixedAssets_BalancesToDepreciateNetTheAccumulatedDepreciationAndTheSalvage()
        {
            const int empresa = 84;
            using var uow = _host.NewUnitOfWork();
            var area = new areadatos { nombre = "Planta", empresaID = empresa };
            uow.DC.Add(area);
            // Two depreciation rules: DEP-1524 with psalva 10 and DEP-1528 with vrsalva 30. Both
            // send their expense to DEP-5160.
            uow.DepreciaAccountRepo.Add(new[]
            {
                new deprecia { empresaID = empresa, cuentaID = "DEP-1524", ctadepID = "DEP-1592", ctagastoID = "DEP-5160", meses = 60, psalva = 10m },
                new deprecia { empresaID = empresa, cuentaID = "DEP-1528", ctadepID = "DEP-1598", ctagastoID = "DEP-5160", meses = 36, vrsalva = 30m }
            });
            uow.Save();
            // Builds an entry whose lines all carry cost centre CC1 and the Planta area. Each
            // signed valor becomes a debit when positive and a credit when negative; for example,
            // −200 gives debito 0 and credito 200.
            documento Asiento(DateTime fecha, params (string cuenta, string articulo, decimal valor)[] lineas)
            {
                var d = new documento { tipo = "DEP-CC", numero = fecha.Day.ToString(), fecha = fecha, empresaID = empresa };
                foreach (var l in lineas)
                    d.itcontabs.Add(new itcontab { cuentaID = l.cuenta, articuloID = l.articulo, ccostoID = "CC1", areadatosID = area.id, empresaID = empresa, debito = Math.Max(l.valor, 0), credito = Math.Max(-l.valor, 0) });
                return d;
            }
            // If it were counted, the annulled 777 debit on 5 January would lift DEP-1524's
            // balance to 1777.
            var anulado = Asiento(new DateTime(2059, 1, 5), ("DEP-1524", "DEP-A1", 777m)); anulado.anulado = true;
            // The 31 January entry falls on the cut-off date and counts. The 1 March entry and the
            // annulled one don't.
            uow.DocumentoRepo.Add(new[]
            {
                Asiento(new DateTime(2059, 1, 1), ("DEP-1524", "DEP-A1", 1000m), ("DEP-1528", "DEP-A2", 300m)),
                Asiento(new DateTime(2059, 1, 31), ("DEP-1592", "DEP-A1", -200m)),
                Asiento(new DateTime(2059, 3, 1), ("DEP-1592", "DEP-A1", -200m)),   // after the cut-off date
                anulado
            });
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // The seven nulls leave the optional filters open. Ordering by account keeps the
            // comparison independent of the query's order.
            var saldos = uow.DepreciaAccountRepo.GetSaldosParaDepreciar(new DateTime(2059, 1, 31), null, null, null, null, null, null, null).OrderBy(s => s.cuentaID).ToList();
            // DEP-1524 has a 1000 debit and −200 accumulated depreciation, less a salvage of 10%
            // of 1000, so 1000 − 200 − 100 = 700. DEP-1528 has 300, no depreciation and a fixed
            // salvage of 30, leaving 270. So psalva acts as a percentage of the balance and
            // vrsalva as an amount.
            Assert.Equal(new[] { ("DEP-1524", "DEP-A1", 1000m, -200m, 700m), ("DEP-1528", "DEP-A2", 300m, 0m, 270m) },
                saldos.Select(s => (s.cuentaID, s.articuloID, s.VrSaldo, s.VrSaldoDep, s.SaldoRestDepreciar)));
            // The area name comes from areadatos, the expense account from the deprecia rule and
            // the cost centre from the entry lines.
            Assert.All(saldos, s => Assert.Equal(("Planta", "DEP-5160", "CC1"), (s.nomareadatos, s.ctagastoID, s.ccostoID)));
            // A second argument of DEP-1528 narrows the balances to that one account.
            Assert.Equal("DEP-A2", Assert.Single(uow.DepreciaAccountRepo.GetSaldosParaDepreciar(new DateTime(2059, 1, 31), "DEP-1528", null, null, null, null, null, null)).articuloID);
        }

        [Fact]
        public async Task PayrollPeriodicity_DocumentsOutsideTheirZoneRangeAreReportedWithTheAverageSalary()
        {
            using var uow = _host.NewUnitOfWork();
            var empleado = new tercero { id = "PER-E", nombrecompleto = "Marta", razonSocial = "Marta" };
            uow.TerceroRepo.Add(empleado);
            var vigente = new contrato { terceroID = "PER-E", empresaID = 1, fechaini = new DateTime(2060, 1, 1), fechafin = new DateTime(2060, 12, 31) };
            uow.ContratoRepo.Add(vigente);
            // The zone's alterno1 = 100 and alterno2 = 200 are the bounds against which each
            // payroll's company value is judged. The docnomi prefijo and numero come back joined
            // as "CT7".
            var nc = new nomicontrato { codigo = "PER-C", tipoContrato = new tipocontrato { codigo = "A" }, tipoZona = new tipozona { codigo = "ET1", alterno1 = 100, alterno2 = 200 }, forasalary = true, docnomi = new docnomi { prefijo = "CT", numero = "7" } };
            uow.DC.Add(nc);
            // Saving here gives vigente and nc their ids before the salary-history and signer rows
            // reference them.
            uow.Save();
            // salfacprest 1000 plus salariovariable 200 is the 1200 reported as SalarioPromedio1.
            uow.HistoSalarioRepo.Add(new histosalario { contratoID = vigente.id, fechadesde = new DateTime(2060, 1, 1), salfacprest = 1000m, salariovariable = 200m, empresaID = 1 });
            uow.DC.Add(new nomitercofirma { docnomicontratoID = nc.id, tercero = empleado });
            var nom = new tipodoc { codigo = "PER-NOM", clasedoc = "NOM", nivel = 0 };
            var referencia = new documento { tipo = "PER-REF", numero = "1", fecha = new DateTime(2060, 1, 1) };
            // Builds a March payroll of the contract with one accounting line crediting 2000 and
            // carrying valorEmpresa. documento2 points at the reference document, whose type is
            // reported back.
            documento Nomina(string n, decimal valorEmpresa, bool anulado = false)
            {
                var d = new documento { tipo = nom.codigo, tipodoc = nom, numero = n, fecha = new DateTime(2060, 3, 10), docnomicontratoID = nc.id, anulado = anulado, documento2 = referencia };
                d.ittrans.Add(new ittran { tipomovcontable = true, valorempresa = valorEmpresa, credito = 2000m });
                return d;
            }
            // Payroll 1 (150) lies within 100 to 200 and payroll 2 (300) lies above it. Payroll 3
            // is annulled, so the totals count 2, with 1 inside and 1 outside.
            var nominas = new[] { Nomina("1", 150m), Nomina("2", 300m), Nomina("3", 300m, anulado: true) };
            uow.DocumentoRepo.Add(nominas);
            uow.Save(); // the query reads the line's document as ittran.documentoid, the same column as documentoID

            using var leer = _host.NewUnitOfWork(); // a new context, as a caller opens it: nothing of the above is tracked
            // With both flags false, the result carries both the counts and the list of documents.
            var r = await leer.DocumentoRepo.GetDocsPeriocidadDiferenteAPeriocidadContrato(soloConteo: false, soloDocumentos: false);
            Assert.Equal((2, 1, 1), (r.DocumentosTotales, r.DocumentosPeriocidad, r.DocumentosPeridocidadDiferente));
            var fuera = Assert.Single(r.DocumentosConIncongruencias);
            // The out-of-range payroll is named by type and number, "PER-NOM-2". Its incongruent
            // value is the 2000 credit less the 300 valorEmpresa less the 1200 average, which is
            // 500.
            Assert.Equal(("PER-NOM-2", 1200m, 2000m - 300m - 1200m, "CT7", "PER-REF"), (fuera.documento, fuera.SalarioPromedio1, fuera.valorIncongruente, fuera.contrato, fuera.dctoReferenciaFETipo));
        }

        [Fact]
        public async Task PaymentProposals_ListThePayrollDocumentsOfThePeriodLessTheAnnulledOrMarked()
        {
            const int empresa = 85;
            using var uow = _host.NewUnitOfWork();
            // This company row supplies the "Pagos SAS" returned as the company name of each
            // listed document.
            uow.EmpresaRepo.Add(new empresa { id = empresa, nombre = "Pagos SAS" });
            uow.TerceroRepo.Add(new tercero { id = "PAG-E", nombrecompleto = "Empleado" });
            var nomina = new tipodoc { codigo = "PAG-NOM", clasedoc = "NOMRE" };
            var prestamo = new tipodoc { codigo = "PAG-CON", clasedoc = "CONC" };
            // Builds a document of the given type on the given May day, with eacredosem set and
            // employee PAG-E as penefilegal. Its estado is null unless one is passed.
            documento D(tipodoc td, string n, int dia, string estado = null) => new documento { tipo = td.codigo, tipodoc = td, numero = n, fecha = new DateTime(2061, 5, dia), empresaID = empresa, eacredosem = true, estado = estado, penefilegal = uow.TerceroRepo.GetById("PAG-E") };
            // otroMes is built on day 1 and then moved to 1 June.
            var pagar = D(nomina, "1", 15); var anulada = D(nomina, "2", 15, "anulado"); var marcada = D(nomina, "3", 30); var otroMes = D(nomina, "4", 1); otroMes.fecha = new DateTime(2061, 6, 1);
            var credito = D(prestamo, "5", 20);
            uow.DocumentoRepo.Add(new[] { pagar, anulada, marcada, otroMes, credito });
            uow.Save();
            uow.DocumentoRepo.Add(new documento { tipo = "PAG-OTRO", numero = "6", fecha = new DateTime(2061, 5, 31), empresaID = empresa, documentoID = marcada.id, estado = "PAGADA" }); // already paid in another proposal
            uow.Save();

            uow.DC.CurrentTransactionEnterpriseID = empresa;
            // For May, with states "PAGADA" and "RECHAZADA", three documents are left out: the
            // annulled payroll, the one already paid through document 6, and the June one. That
            // leaves pagar and the CONC loan document.
            var nominas = await uow.DocumentoRepo.GetDocumentosNomina(new DateTime(2061, 5, 1), new DateTime(2061, 5, 31), "PAGADA", "RECHAZADA");
            Assert.Equal(new[] { (pagar.id, "PAG-E-0", "Pagos SAS"), (credito.id, "PAG-E-0", "Pagos SAS") }, nominas.OrderBy(n => n.documentoID).Select(n => (n.documentoID, n.numero, n.razonsocial1)));
            // By id list over May to June, with states "X" and "Y", the annulled payroll is still
            // left out. marcada now returns because its payer's estado PAGADA isn't among the
            // states passed, and otroMes falls within the range. credito isn't in the list.
            var deContratos = await uow.DocumentoRepo.GetDocumentosNomina(new List<int> { anulada.id, marcada.id, otroMes.id, pagar.id }, new DateTime(2061, 5, 1), new DateTime(2061, 6, 30), "X", "Y");
            Assert.Equal(new[] { pagar.id, marcada.id, otroMes.id }, deContratos.Select(n => n.documentoID).OrderBy(i => i));
            // This query returns only the CONC document, credito, with the same company name.
            var prestamos = await uow.DocumentoRepo.GetClientesRetenciones(new DateTime(2061, 5, 1), new DateTime(2061, 5, 31), null, null, null, null, null, new DateTime(2061, 6, 1), 1, 0, null, null);
            Assert.Equal(new[] { (credito.id, "Pagos SAS") }, prestamos.Select(p => (p.documentoID, p.razonsocial)));
        }

        [Fact]
        public void WorkedHours_NoveltiesOfAContractOrOfAllContractsDiscountTheirHours()
        {
            using var uow = _host.NewUnitOfWork();
            // A payroll period running from 1 to 15 January 2057.
            var pn = new periodonomi { fechainicio = new DateTime(2057, 1, 1), fechafin = new DateTime(2057, 1, 15) };
            uow.PeriodoNomiRepo.Add(pn);
            var c1 = new contrato { terceroID = "NOV-E1", nominaID = "NOV-N", empresaID = 1, fechaini = new DateTime(2056, 1, 1), fechafin = new DateTime(2058, 1, 1) };
            var c2 = new contrato { terceroID = "NOV-E2", nominaID = "NOV-N", empresaID = 1, fechaini = new DateTime(2056, 1, 1), fechafin = new DateTime(2058, 1, 1) };
            uow.ContratoRepo.Add(new[] { c1, c2 });
            // The concepts are never added directly; they reach the database with the novelties
            // that reference them.
            var incapacidad = new conceptonomina { codigo = "NOV-INC", clase = ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo, tipo = "D" };
            var bonificacion = new conceptonomina { codigo = "NOV-BON", clase = ClaseConceptoNomina.BonificacionesEnHoras.Codigo, tipo = "D" };
            // This Save assigns pn.id and the contract ids that the salary rows and novelties use.
            uow.Save();
            uow.HistoSalarioRepo.Add(new[]
            {
                new histosalario { contratoID = c1.id, fechadesde = new DateTime(2057, 1, 1), fechahasta = new DateTime(2057, 12, 31), salfacprest = 2000m, empresaID = 1 },
                new histosalario { contratoID = c2.id, fechadesde = new DateTime(2057, 1, 1), fechahasta = new DateTime(2057, 12, 31), salfacprest = 1500m, empresaID = 1 }
            });
            // Each novelty spans the given day and the next one, and takes its period id from pn.
            conceptonov Novedad(conceptonomina cn, contrato c, int dia, decimal horas) => new conceptonov
            {
                conceptonomina = cn, contrato = c, periodonomi = pn, periodonomiID = pn.id, horas = horas,
                fechadesde = new DateTime(2057, 1, dia), fechahasta = new DateTime(2057, 1, dia + 1)
            };
            var deContrato = Novedad(incapacidad, c1, 3, 16m);
            // With no contract, this novelty reaches every contract of the payroll, as the
            // assertions below show.
            var general = Novedad(incapacidad, null, 6, 8m);
            var sinHoras = Novedad(bonificacion, c2, 9, 4m);
            uow.ConceptoNovRepo.Add(new[] { deContrato, general, sinHoras });
            uow.Save();

            // Contract DTOs for both contracts, each with an eight-hour shift.
            var contratos = new[] { c1, c2 }.Select(c => new ContratoDTO { id = c.id, EmpresaID = 1, NominaID = "NOV-N", HorasTurnoLaboral = 8 }).ToList();
            // Salary rows in force at the period start; each contract has one starting on 1
            // January.
            var salarios = uow.HistoSalarioRepo.GetHistosalarioDTO(pn.fechainicio);
            // The first call passes the single novelty of c1. The second passes null and a list
            // holding the company-wide incapacity and c2's hour bonus.
            uow.HorasLabRepo.FnCrearHoraslabNovedades(6, contratos, deContrato, pn.id, salarios);
            uow.HorasLabRepo.FnCrearHoraslabNovedades(6, contratos, null, pn.id, salarios, new List<ConceptoNovDTO> { new() { conceptonov = general }, new() { conceptonov = sinHoras } });
            uow.Save();

            // Ordered by horaentrada, so the day-3 row comes before the day-6 row.
            var horasC1 = uow.HorasLabRepo.GetContratoHorasLabDTO(pn.id, c1.id).OrderBy(h => h.horaentrada).ToList();
            // Each novelty's hours come back negated as a discount, −16 and −8, with horaentrada
            // equal to its fechadesde.
            Assert.Equal(new[] { (-16m, deContrato.id, new DateTime(2057, 1, 3)), (-8m, general.id, new DateTime(2057, 1, 6)) },
                horasC1.Select(h => (h.canthoraslab.Value, h.conceptonovID.Value, h.horaentrada.Value)));
            // Every worked-hours row is linked to one of the salary rows passed in.
            Assert.All(horasC1, h => Assert.NotNull(h.histosalarioID));
            // the company-wide novelty reaches the other contract; the hour bonus makes no worked-hours row
            Assert.Equal(new[] { (-8m, general.id) }, uow.HorasLabRepo.GetContratoHorasLabDTO(pn.id, c2.id).Select(h => (h.canthoraslab.Value, h.conceptonovID.Value)));
        }
    }
}
