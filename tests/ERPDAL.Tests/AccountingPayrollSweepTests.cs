/*
 * Sweeps through repository methods for accounting reclassification, payroll concepts, employees
 * and contracts, payroll periodicities and depreciation books. Every test seeds its own rows with
 * a distinct code prefix so that they do not collide with other tests' data in the shared
 * database. Each test saves once, or twice when later rows need generated ids. It then checks the
 * joined names, filters and counts that the repository queries return. The reclassification test
 * also reads the database directly through the context to see which rows were rewritten.
 */
using Binapps.Common.Data.Core;
using ERP.Constants;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class AccountingPayrollSweepTests
    {
        private readonly DalHost _host;

        public AccountingPayrollSweepTests(DalHost host) => _host = host;

        [Fact]
        public async Task AccountReclassification_CountsThenMovesTheDocumentsLines_AndAccountTypesAreRefreshed()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TipoDocRepo.Add(new tipodoc { codigo = "RCL-T", clasedoc = "CC" });
            uow.TerceroRepo.Add(new tercero { id = "RCL-X", nombrecompleto = "Tercero Reclasificado" });
            uow.CuentaRepo.Add(new[] { new cuenta { codigo = "RCL-A", nombre = "Origen" }, new cuenta { codigo = "RCL-B", nombre = "Destino" } });
            // Account RCL-B gets the text type RCLTipo, and the enumeracion row maps that text to
            // idenum 961. ActualizarCuentatipocuenta later has to resolve exactly this to fill
            // cuentatipocuenta.
            uow.CtasRepo.Add(new ctas { cuentaID = "RCL-B", tipocuentaEnum = "RCLTipo" });
            uow.GetRepository<enumeracion>().Add(new enumeracion { tipoenum = "TipoCuentaEnum", idenum = 961, idtexto = "RCLTipo" });
            // Two documents, March with a line debiting 100 and April with a line debiting 40.
            // Ordering by debit later tells the two lines apart.
            var marzo = new documento { tipo = "RCL-T", fecha = new DateTime(2061, 3, 10), empresaID = 1, terceroID1 = "RCL-X", ccostoID = "RCL-C1" };
            marzo.itcontabs.Add(new itcontab { cuentaID = "RCL-A", ccostoID = "RCL-C1", terceroID = "RCL-X", debito = 100, empresaID = 1, areadatosID = 1 });
            var abril = new documento { tipo = "RCL-T", fecha = new DateTime(2061, 4, 10), empresaID = 1, ccostoID = "RCL-C1" };
            abril.itcontabs.Add(new itcontab { cuentaID = "RCL-A", ccostoID = "RCL-C1", debito = 40, empresaID = 1, areadatosID = 1 });
            uow.DocumentoRepo.Add(new[] { marzo, abril });
            uow.Save();

            // the lines of March of the account are counted, then moved with their cost centre
            var cuenta = EntidadReclasificarPropiedadMovimientosEnum.Cuenta;
            // The true flag only counts and moves nothing. The result (1, null) is the one March
            // line inside the 1 to 31 March range, with no updated items.
            var conteo = await uow.CuentaRepo.ReclasificarCuentas("RCL-B", null, "RCL-A", null, null, new DateTime(2061, 3, 1), new DateTime(2061, 3, 31), "RCL-T", true, cuenta, null, null, null);
            Assert.Equal((1, (List<itcontab>)null), conteo);
            // The same range with false actually moves the line to RCL-B and cost centre RCL-C2,
            // limited here to the March document, and returns the moved lines.
            var movidas = await uow.CuentaRepo.ReclasificarCuentas("RCL-B", "RCL-C2", "RCL-A", "RCL-C1", "RCL-X", new DateTime(2061, 3, 1), new DateTime(2061, 3, 31), "RCL-T", false, cuenta, marzo.id, null, null);
            Assert.Equal(1, movidas.rows);
            Assert.Equal(marzo.id, Assert.Single(movidas.itemsupdate).documentID);
            // AsNoTracking reads the stored values rather than tracked entities. Ordered by debit,
            // April (40) is still RCL-A/RCL-C1 and March (100) is now RCL-B/RCL-C2.
            var lineas = uow.DC.itcontab.AsNoTracking().Where(i => i.documento.tipo == "RCL-T").OrderBy(i => i.debito).Select(i => i.cuentaID + "/" + i.ccostoID).ToList();
            Assert.Equal(new[] { "RCL-A/RCL-C1", "RCL-B/RCL-C2" }, lineas);

            // The refresh reports a positive count of affected rows, and the row for account RCL-B
            // with idenum 961 must then exist exactly once.
            Assert.True(await uow.CuentaRepo.ActualizarCuentatipocuenta() > 0);
            Assert.Equal(1, uow.DC.ExecuteDbCommandScalar<int>("SELECT COUNT(*) FROM dbo.cuentatipocuenta WHERE idenum = 961 AND cuentaID = 'RCL-B'"));
            // A null source account is rejected with ArgumentNullException before anything is
            // changed.
            await Assert.ThrowsAsync<ArgumentNullException>(() => uow.CuentaRepo.ReclasificarCuentaTablasRelacionadas(null, "RCL-B"));

            // a cost centre is moved in every table whose foreign key names it, the accounting lines aside
            Assert.Equal(2, await uow.CuentaRepo.ReclasificarCcostosTablasRelacionadas("RCL-C1", "RCL-C3"));
            Assert.Equal(2, uow.DC.documento.AsNoTracking().Count(d => d.tipo == "RCL-T" && d.ccostoID == "RCL-C3"));
            // The April line still holds RCL-C1 after the cost centre move. The March line already
            // carries RCL-C2 from the account move above.
            Assert.Equal(1, uow.DC.itcontab.AsNoTracking().Count(i => i.ccostoID == "RCL-C1"));
        }

        [Fact]
        public void PayrollConcepts_FixedOnesExportWithTheirPayrollAndEmployee_AndConceptsCarryTheirThirdParty()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new[] { new tercero { id = "CFX-E", nombrecompleto = "Eva Fija" }, new tercero { id = "CFX-R", nombrecompleto = "Rita Retirada" }, new tercero { id = "CFX-F", nombrecompleto = "Fondo Fijo" } });
            uow.NominaRepo.Add(new nomina { codigo = "CFX-N", nombre = "Nomina Fija" });
            var formula = new formula { codigo = "CFX-F", nombre = "Formula fija" };
            uow.FormulaRepo.Add(formula);
            var activo = new contrato { terceroID = "CFX-E", nominaID = "CFX-N", numcontrato = "CFX-1", empresaID = 1 };
            uow.ContratoRepo.Add(new[] { activo, new contrato { terceroID = "CFX-R", nominaID = "CFX-N", numcontrato = "CFX-2", empresaID = 1, motivoretiro = "Renuncia" } });
            // Saved here so that formula.id and activo.id are assigned before the concepts and
            // fixed concepts refer to them.
            uow.Save();
            uow.ConceptoNominaRepo.Add(new[]
            {
                new conceptonomina { codigo = "CFX-1", nombre = "Auxilio fijo", clase = ClaseConceptoNomina.AuxilioSalarial.Codigo, formulaID = formula.id },
                new conceptonomina { codigo = "CFX-2", nombre = "Aporte fondo", clase = ClaseConceptoNomina.AporteVoluntario.Codigo, formulaID = formula.id, terceroID = "CFX-F" }
            });
            // CFX-1 is fixed for the whole payroll through nominaID, while CFX-2 is fixed for one
            // contract through contratoID.
            uow.ConceptoFijoRepo.Add(new[]
            {
                new conceptofijo { conceptonominaID = "CFX-1", nominaID = "CFX-N", liquidar = true, valorfijo = 100, cada = 1 },
                new conceptofijo { conceptonominaID = "CFX-2", contratoID = activo.id, valorfijo = 50, cada = 2 }
            });
            uow.Save();

            // Sorted by concept code, so index 0 is the payroll-level CFX-1 carrying its payroll's
            // name and code, and index 1 is CFX-2 carrying the employee, third party and contract
            // number.
            var exportados = uow.ConceptoFijoRepo.GetConceptoFijoExportar(false, true, false).Where(c => c.conceptonominaID?.StartsWith("CFX-") == true).OrderBy(c => c.conceptonominaID).ToList();
            Assert.Equal(("Nomina Fija", "CFX-N"), (exportados[0].nomina, exportados[0].nominaID));
            Assert.Equal(("Eva Fija", "CFX-E", "CFX-1"), (exportados[1].contrato, exportados[1].terceroID, exportados[1].numcontrato));
            // With these flags only one contract row is expected, Eva's active one with her
            // payroll's name. The contract of Rita, which has motivoretiro set, does not appear.
            var contratos = uow.ConceptoFijoRepo.GetConceptoFijoExportar(true, true, true).Where(c => c.numcontrato?.StartsWith("CFX-") == true).ToList();
            Assert.Equal(("Eva Fija", "Nomina Fija"), (Assert.Single(contratos).contrato, contratos[0].nomina));
            Assert.Contains(uow.ConceptoFijoRepo.GetConceptosFijosDTO(), c => c.conceptofijo.conceptonominaID == "CFX-1" && c.nomnomina == "Nomina Fija");

            // a concept fixed for a whole payroll is left out of the concepts without fixed ones; the other carries its third party
            var sinFijos = uow.ConceptoNominaRepo.GetConceptosnomiSinConceptosFijos().Where(c => c.codigo.StartsWith("CFX-")).ToList();
            // Only CFX-2 comes back, with its third party's name and its formula code.
            Assert.Equal(("CFX-2", "Fondo Fijo", "CFX-F"), (Assert.Single(sinFijos).codigo, sinFijos[0].nomtercero, sinFijos[0].codigoformula));
        }

        [Fact]
        public void EmployeesAndContracts_AreFoundWithTheirNames_LessTheRetired()
        {
            using var uow = _host.NewUnitOfWork();
            // EMX-3 is a third party with esempleado left false, although it gets an empleado row
            // below.
            uow.TerceroRepo.Add(new[] { new tercero { id = "EMX-1", nombrecompleto = "Emilia Sweep", esempleado = true }, new tercero { id = "EMX-2", nombrecompleto = "Ernesto Sweep", esempleado = true },
                new tercero { id = "EMX-3", nombrecompleto = "Proveedor Sweep" } });
            // The asalarial values serve as unique search strings for the GetEmpleadosResults
            // calls.
            uow.EmpleadoRepo.Add(new[] { new empleado { id = "EMX-1", asalarial = 9101 }, new empleado { id = "EMX-2", asalarial = 9102 }, new empleado { id = "EMX-3", asalarial = 9103 } });
            uow.ContratoRepo.Add(new[]
            {
                new contrato { terceroID = "EMX-1", numcontrato = "EMX-K1", empresaID = 1, estado = "A" },
                new contrato { terceroID = "EMX-2", numcontrato = "EMX-K2", empresaID = 1, estado = EstadoContrato.Retirado.Codigo }
            });
            var pn = new periodonomi { fechainicio = new DateTime(2062, 5, 1), fechafin = new DateTime(2062, 5, 15) };
            uow.PeriodoNomiRepo.Add(pn);
            uow.Save();

            Assert.Equal("Emilia Sweep", uow.EmpleadoRepo.GetByIDResult("EMX-1").empleado.tercero.nombrecompleto);
            Assert.Equal("EMX-2", Assert.Single(uow.EmpleadoRepo.GetEmpleadosResults("9102")).empleado.id);
            // Even with a matching empleado row, EMX-3 is not returned because its third party is
            // not an employee.
            Assert.Empty(uow.EmpleadoRepo.GetEmpleadosResults("9103")); // a third party that is no employee

            // "Sweep" appears in all three names, yet only contract EMX-K1 is returned: EMX-K2 has
            // the retired state and EMX-3 has no contract.
            Assert.Equal("EMX-K1", Assert.Single(uow.ContratoRepo.GetBuscContrato("Sweep")).numcontrato);
            // The hours DTO for payroll period pn lists each contract with its employee's name and
            // the period's start date.
            var horas = uow.HorasLabRepo.GetContratoHorasLabDTO(pn.id).Where(h => h.numcontrato?.StartsWith("EMX-") == true).ToList();
            Assert.Equal(("EMX-K1", "Emilia Sweep", new DateTime(2062, 5, 1)), (Assert.Single(horas).numcontrato, horas[0].nomter, horas[0].fechainicio));
        }

        [Fact]
        public void PayrollPeriodicities_AreFoundByCode_AndThePeriodsOfADateCarryTheirPeriodicity()
        {
            using var uow = _host.NewUnitOfWork();
            // Codes 91 and 92 are explicit keys used by the searches and by the periods below.
            uow.PeriocidadNominaRepo.Add(new[] { new periocidadnomina { codigo = 91, nombre = "PSW Catorcenal", tipo = "N", dias = 14 }, new periocidadnomina { codigo = 92, nombre = "PSW Semanal", tipo = "N", dias = 7 } });
            uow.PeriodoNomiRepo.Add(new[]
            {
                new periodonomi { periocidadnominaID = 91, tipo = TipoPeriodonomina.Nomina.Codigo, fechainicio = new DateTime(2063, 2, 1), fechafin = new DateTime(2063, 2, 14) },
                new periodonomi { periocidadnominaID = 92, tipo = TipoPeriodonomina.Nomina.Codigo, fechainicio = new DateTime(2063, 2, 8), fechafin = new DateTime(2063, 2, 14) },
                new periodonomi { periocidadnominaID = 92, tipo = TipoPeriodonomina.Nomina.Codigo, fechainicio = new DateTime(2063, 3, 1), fechafin = new DateTime(2063, 3, 7) }
            });
            uow.Save();

            Assert.Equal("PSW Semanal", Assert.Single(uow.PeriocidadNominaRepo.SearchPeriocidadnominaResults2(92)).nombre);
            // With no code, all periodicities are listed, and the two seeded ones are expected in
            // this order.
            Assert.Equal(new[] { "PSW Catorcenal", "PSW Semanal" }, uow.PeriocidadNominaRepo.SearchPeriocidadnominaResults2().Select(p => p.nombre).Where(n => n.StartsWith("PSW")));

            // 10 February 2063 falls inside both February periods (1 to 14 and 8 to 14) but not
            // inside the March one, so two rows come back.
            var febrero = uow.PeriodoNomiRepo.GetPeriodoNomiFechaResult(new DateTime(2063, 2, 10));
            Assert.Equal(new[] { "PSW Catorcenal", "PSW Semanal" }, febrero.Select(p => p.nomperiocidad));
            // The second row is the weekly period, recognisable by its start of 8 February.
            Assert.Equal(new DateTime(2063, 2, 8), febrero[1].fechainicio);
        }

        [Fact]
        public void DepreciationBooks_NameTheMethodAndStateOfEachAsset()
        {
            using var uow = _host.NewUnitOfWork();
            var activo = new atfactivo { codigo = "LDA-1", nombre = "Montacargas" };
            var libro = new atflibrodeprecia { codigo = "LDA-L", nombre = "Libro fiscal" };
            uow.AtfActivoRepo.Add(activo);
            uow.AtfLibroDepreciaRepo.Add(libro);
            // The asset and the book need saved ids before the link row can refer to them.
            uow.Save();
            // The method and the state are stored as int casts of their enums.
            uow.AtfLibroDepreciaActivoRepo.Add(new atflibrodepreciaactivo { activoID = activo.id, librodepreciaID = libro.id, metododeprecia = (int)atfMetodoDeprecia.SumaDigitos, estado = (int)atfEstadoLibroDepreciaActivo.Activo, fechaadquisicion = new DateTime(2064, 1, 1) });
            uow.Save();

            var r = Assert.Single(uow.AtfLibroDepreciaActivoRepo.GetatflibrodepreciaactivoResults(libro.id));
            // The result turns the stored ints back into the enum member names as text.
            Assert.Equal(("LDA-1", "Libro fiscal", "SumaDigitos", "Activo"), (r.activocodigo, r.nomlibrodeprecia, r.nommetododeprecia, r.nomestado));
            // Asking for an asset id that is not linked to the book returns an empty list.
            Assert.Empty(uow.AtfLibroDepreciaActivoRepo.GetatflibrodepreciaactivoResults(libro.id, activo.id + 1000));
        }
    }
}
