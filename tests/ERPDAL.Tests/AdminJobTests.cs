/*
 * Checks the data layer's lookups for configuration parameters, the transaction log, employee
 * funds, DIAN codes and payment methods. Each test seeds prefixed rows in one unit of work, saves,
 * and queries the same unit of work. Results are filtered to the test's own prefix because other
 * tests write to the same database.
 */
using ERP.Constants;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class AdminJobTests
    {
        private readonly DalHost _host;

        public AdminJobTests(DalHost host) => _host = host;

        [Fact]
        public void Parameters_AreReadAsADictionaryLessTheExcluded()
        {
            using var uow = _host.NewUnitOfWork();
            uow.paramconfigRepo.Add(new[] { new paramconfig { id = "ADM-A", valor = "<int>3</int>" }, new paramconfig { id = "ADM-B", valor = "x" }, new paramconfig { id = "ADM-C", valor = "y" } });
            uow.Save();

            // ADM-B is excluded and the unknown id NO-EXISTE is simply ignored. All other
            // parameters come back keyed by id.
            var p = uow.paramconfigRepo.GetParamconfigResult(new[] { "ADM-B", "NO-EXISTE" });
            Assert.Equal(new[] { "ADM-A", "ADM-C" }, p.Keys.Where(k => k.StartsWith("ADM-")).OrderBy(k => k));
            // The value is returned exactly as stored, markup included, not parsed.
            Assert.Equal("<int>3</int>", p["ADM-A"]);
        }

        [Fact]
        public void TransactionLog_IsFilteredByOperationWithNamesOfThirdPartyAndArticle()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new tercero { id = "LOG-T", nombrecompleto = "Tercero Log" });
            uow.ArticuloRepo.Add(new articulo { codigo = "LOG-A", detalle = "Articulo Log" });
            var dia = new DateTime(2044, 7, 1, 10, 0, 0);
            // Two deletions, on day and three days later, and one creation an hour after the first
            // deletion. All three share the same document date.
            uow.LogTransacRepo.Add(new[]
            {
                new logtransac { fechaoper = dia, tipooper = TipoOperacionLog.Eliminacion.Codigo, usuario = "ana", terceroID = "LOG-T", articuloID = "LOG-A", fechadoc = dia },
                new logtransac { fechaoper = dia.AddHours(1), tipooper = TipoOperacionLog.Creacion.Codigo, usuario = "ana", fechadoc = dia },
                new logtransac { fechaoper = dia.AddDays(3), tipooper = TipoOperacionLog.Eliminacion.Codigo, usuario = "luis", fechadoc = dia }
            });
            uow.Save();

            // The range from day to day+1 excludes the later deletion, and the operation filter
            // excludes the creation, leaving a single row.
            var r = Assert.Single(uow.LogTransacRepo.GetLogTransacResults(dia.Date, dia.Date.AddDays(1), TipoOperacionLog.Eliminacion.Codigo));
            // Third party and article names are rendered as "code-name", and the operation type as
            // its text.
            Assert.Equal(("Eliminacion", "LOG-T-Tercero Log", "LOG-A-Articulo Log"), (r.nomtipooper, r.nomtercero, r.nomarticulo));
            // Over five days with no operation filter, the user list keeps only ana's two entries
            // and drops luis's.
            Assert.Equal(2, uow.LogTransacRepo.GetLogTransacResults(dia.Date, dia.Date.AddDays(5), usuariosID: new List<string> { "ana" }).Count);
        }

        [Fact]
        public void EmployeeFunds_InForceAtTheDateAndDianCodes()
        {
            using var uow = _host.NewUnitOfWork();
            // The AFP fund runs until 2099, while the EPS fund ended on 31 January 2045.
            uow.TerceroRepo.Add(new[] { new tercero { id = "FON-E", nombrecompleto = "Empleada" }, new tercero { id = "FON-P", nombrecompleto = "Pensiones SA" }, new tercero { id = "FON-S", nombrecompleto = "Salud EPS" } });
            uow.FondoEmpleadoRepo.Add(new[]
            {
                new fondoempleado { terceroID = "FON-E", fondoID = "FON-P", tipo = "AFP", fdesde = new DateTime(2040, 1, 1), fhasta = new DateTime(2099, 12, 31) },
                new fondoempleado { terceroID = "FON-E", fondoID = "FON-S", tipo = "EPS", fdesde = new DateTime(2040, 1, 1), fhasta = new DateTime(2045, 1, 31) }
            });
            uow.CodDianRepo.Add(new[] { new coddian { codigo = "DIAN-02" }, new coddian { codigo = "DIAN-01" } });
            uow.Save();

            // On 1 January 2046 only the AFP fund is still in force.
            var fondos = uow.FondoEmpleadoRepo.GetFondosempleadoDTO(new DateTime(2046, 1, 1)).Where(f => f.terceroID == "FON-E").ToList();
            Assert.Equal(("Pensiones SA", "Empleada", "AFP"), (Assert.Single(fondos).nomfondo, fondos[0].nomempleado, fondos[0].tipo));
            // The codes were inserted in reverse order, yet they are listed as DIAN-01 then
            // DIAN-02.
            Assert.Equal(new[] { "DIAN-01", "DIAN-02" }, uow.CodDianRepo.GetCodigosResults().Select(c => c.codigo).Where(c => c.StartsWith("DIAN-")));
            Assert.Equal("DIAN-02", Assert.Single(uow.CodDianRepo.GetCodigosResults("DIAN-02")).codigo);
        }
        [Fact]
        public void PaymentMethods_ApplyToTheDocumentTypeOrToTheAccountType()
        {
            using var uow = _host.NewUnitOfWork();
            // FP-EF applies to sales with no filter, FP-TC only to the document types in its comma
            // list, and FP-CH is not enabled for sales but has tipopago 2.
            uow.FPagoRepo.Add(new[]
            {
                new fpago { codigo = "FP-EF", detalle = "Efectivo", enfaventa = true, cuentaID = "110505" },
                new fpago { codigo = "FP-TC", detalle = "Tarjeta", enfaventa = true, filtrofaventatipodocsid = "FP-OTRO,FP-X", cuentaID = "111005" },
                new fpago { codigo = "FP-CH", detalle = "Cheque", cuentaID = "111010", tipopago = 2 }
            });
            // Account 1110 is typed as bank. The accounts of FP-CH (111010) and FP-TC (111005)
            // begin with it, but FP-EF's 110505 does not.
            uow.CtasRepo.Add(new ctas { cuentaID = "1110", tipocuentaEnum = TipoCuentaEnum.Banco.ToString() });
            uow.Save();

            // FP-V is not in FP-TC's list, so only FP-EF applies.
            Assert.Equal(new[] { "FP-EF" }, uow.FPagoRepo.GetFpagosAplicablesTipodoc(new tipodoc { codigo = "FP-V" }, AplicaFpago.FVenta).Select(f => f.codigo).Where(c => c.StartsWith("FP-")));
            // FP-X appears in FP-TC's filter, so both sales methods apply.
            Assert.Equal(new[] { "FP-EF", "FP-TC" }, uow.FPagoRepo.GetFpagosAplicablesTipodoc(new tipodoc { codigo = "FP-X" }, AplicaFpago.FVenta).Select(f => f.codigo).Where(c => c.StartsWith("FP-")));
            Assert.Equal(new[] { "FP-CH", "FP-TC" }, uow.FPagoRepo.FpagoPorTipoCuenta(TipoCuentaEnum.Banco).Select(f => f.codigo).Where(c => c.StartsWith("FP-")).OrderBy(c => c));
            // Adding tipopago 2 narrows the bank methods to FP-CH alone.
            Assert.Equal("FP-CH", Assert.Single(uow.FPagoRepo.FpagoPorTipoCuenta(TipoCuentaEnum.Banco, 2)).codigo);
        }
    }
}
