/*
 * Tests tax, price and CRM repository reads: active withholding rates by type and class, VAT rates
 * that can be deducted, payroll withholding results and limits, and price lists of a data area
 * with its base list. It also covers price model names, commission rules, and lookups of
 * deliveries, incident follow-ups and file codes. Each test adds its rows in one unit of work,
 * mostly under a code prefix of its own, saves, and asserts on what the repositories return.
 */
using ERP.Constants;
using ERP.Entities;
using ERP.Entities.Results.Commission;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class TaxPriceAndCrmTests
    {
        private readonly DalHost _host;

        public TaxPriceAndCrmTests(DalHost host) => _host = host;

        [Fact]
        public void WithholdingRates_AreTheActiveOnesOfTheClassAndType_AndVatRatesByAccount()
        {
            using var uow = _host.NewUnitOfWork();
            // TRT-C and TRT-X share class and type, but only TRT-C is active. TRT-I has another
            // class and type.
            uow.TaReteRepo.Add(new[]
            {
                new tarete { codigo = "TRT-C", nombre = "TRT Compras", claseimpuesto = (int)ClaseImpuestoEnum.Retefuente, tiporetencion = (int)TipoImpuesto.retefuente, activo = true, porcentaje = 2.5m },
                new tarete { codigo = "TRT-X", nombre = "TRT Inactiva", claseimpuesto = (int)ClaseImpuestoEnum.Retefuente, tiporetencion = (int)TipoImpuesto.retefuente },
                new tarete { codigo = "TRT-I", nombre = "TRT ReteIVA", claseimpuesto = (int)ClaseImpuestoEnum.ReteIVA, tiporetencion = (int)TipoImpuesto.iva, activo = true }
            });
            uow.TarIvaRepo.Add(new[] { new tariva { codigo = "TRT-19", nombre = "IVA 19", piva = "19", activo = true, ctaivacompraID = "2408" }, new tariva { codigo = "TRT-0", nombre = "Excluido", piva = "0" } });
            uow.Save();

            // By type, only the active retefuente rate is returned, and the prefix filter drops
            // other tests' rows.
            Assert.Equal(new[] { "TRT-C" }, uow.TaReteRepo.GetTareteList(TipoImpuesto.retefuente).Select(t => t.codigo).Where(c => c.StartsWith("TRT-")));
            // With class Retefuente and false as the last argument, both rates of the class come
            // back, inactive TRT-X included.
            var todas = uow.TaReteRepo.GetTareteListFuture(null, ClaseImpuestoEnum.Retefuente, false).ToList();
            Assert.Equal(new[] { "TRT-C", "TRT-X" }, todas.Select(t => t.codigo).Where(c => c.StartsWith("TRT-")).OrderBy(c => c));
            Assert.Equal("ReteIVA", Assert.Single(uow.TaReteRepo.GetTareteResults("TRT ReteIVA")).nomclaseimpuesto);
            // TRT-19 is active and has a purchase VAT account. TRT-0 has neither and is left out.
            Assert.Contains(uow.TarIvaRepo.GetTarivasDescontables(), t => t.codigo == "TRT-19");
            Assert.DoesNotContain(uow.TarIvaRepo.GetTarivasDescontables(), t => t.codigo == "TRT-0");
        }

        [Fact]
        public async Task PayrollWithholdings_OfThePeriodCarryTheirClassName_AndAreFilteredByPayroll()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new tercero { id = "RRS-E", nombrecompleto = "Empleada Retenida" });
            var contrato = new contrato { terceroID = "RRS-E", nominaID = "RRS-N", empresaID = 1 };
            uow.ContratoRepo.Add(contrato);
            uow.LimiteRepo.Add(new limite { clase = 93, subclase = 9, esporcentaje = true, limitesup = 40 });
            uow.Save();
            // The contract's generated id is needed here, hence the save before.
            uow.ReteResultadoRepo.Add(new reteresultado { terceroID = "RRS-E", documentID = 9301, fecha = new DateTime(2047, 5, 31), claseretecodigoid = (int)ClaseRetecodigo.PagosBrutos, contratoID = contrato.id, valor = 1000m, orden = 1 });
            uow.Save();

            // The results are filtered by the payroll code of the employee's contract. The name
            // comes from the third party, and the class name is shown as a number joined to a
            // name.
            var mayo = await uow.ReteResultadoRepo.GetReteResultadoResults(new DateTime(2047, 5, 1), new DateTime(2047, 5, 31), null, new[] { "RRS-N" });
            Assert.Equal(("Empleada Retenida", "1-PagosBrutos", 1000m), (Assert.Single(mayo).Nombre, mayo[0].Nombreclaseretecodigo, mayo[0].Valor));
            // A payroll code that no contract uses gives nothing.
            Assert.Empty(await uow.ReteResultadoRepo.GetReteResultadoResults(new DateTime(2047, 5, 1), new DateTime(2047, 5, 31), null, new[] { "OTRA" }));
            // limitesup 40 with esporcentaje set comes out as 40 / 100 = 0.40 for class 93,
            // subclass 9.
            Assert.Equal(0.40m, uow.LimiteRepo.fnReteLimite(uow.LimiteRepo.GetLimiteResults(null), 93, 9));
        }

        [Fact]
        public void PriceLists_OfTheAreaOrCommonLessTheInternal_TheBaseList_AndPriceModelNames()
        {
            using var uow = _host.NewUnitOfWork();
            uow.ListPrecioRepo.Add(new[]
            {
                new listprecio { codigo = "LPM-B", nombre = "LPM Base", areadatosID = 71, esprebase = true },
                new listprecio { codigo = "LPM-C", nombre = "LPM Comun", areadatosID = 72, comun = true },
                new listprecio { codigo = "LPM-I", nombre = "LPM Interna", areadatosID = 71, interad = true },
                new listprecio { codigo = "LPM-O", nombre = "LPM Otra area", areadatosID = 72 }
            });
            var modelo = new modeloprecio { nombre = "LPM Margen", metodocalc = metodocalcPrecio.MargenSobreVenta.Codigo, tipocostobase = 1 };
            uow.ModeloPrecioRepo.Add(modelo);
            uow.Save();

            // Area 71 gets its own list and the common one, but neither the internal list nor the
            // other area's list.
            Assert.Equal(new[] { "LPM-B", "LPM-C" }, uow.ListPrecioRepo.GetListprecios(71).Select(l => l.codigo).Where(c => c.StartsWith("LPM-")));
            Assert.Equal("LPM-B", uow.ListPrecioRepo.GetListPrecioBase(71).codigo);
            // Only area 71 has a base list, so area 72 gets null.
            Assert.Null(uow.ListPrecioRepo.GetListPrecioBase(72));
            var r = uow.ModeloPrecioRepo.GetByIDResult(modelo.id);
            // The calculation method and base cost codes come back as names, and tipocostobase 1
            // reads as UltimoCosto.
            Assert.Equal(("MargenSobreVenta", "UltimoCosto"), (r.metodocalcnom, r.tipocostobasenom));
        }

        [Fact]
        public void CommissionRules_ApplyOnlyToTheirClientAndDocumentType()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TipoDocRepo.Add(new tipodoc { codigo = "CMR-FV", clasedoc = "FV" });
            // One rule is for a client on document type CMR-FV, and one is for a seller.
            uow.ReglaRepo.Add(new[] { new regla { clienteID = "CMR-C1", tipodocID = "CMR-FV" }, new regla { vendedorID = "CMR-V1" } });
            uow.GrupoReglaRepo.Add(new gruporegla { tipocomision = "R" });
            uow.Save();
            var porCliente = uow.ReglaRepo.GetQuery().Single(r => r.clienteID == "CMR-C1");
            var porVendedor = uow.ReglaRepo.GetQuery().Single(r => r.vendedorID == "CMR-V1");

            Assert.True(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porCliente, new VentasComi_Result { clienteID = "CMR-C1", tipo = "CMR-FV" }));
            // The client is the same but the document type differs, so the rule does not apply.
            Assert.False(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porCliente, new VentasComi_Result { clienteID = "CMR-C1", tipo = "CMR-NC" }));
            // The seller rule rejects a collection whose commission third party is another seller.
            Assert.False(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porVendedor, new RecaudoComi_Result { tercomiID = "CMR-V2" }));
            // The group type R is named Recaudo.
            Assert.Contains(uow.GrupoReglaRepo.GetGrupoReglaResults(null), g => g.nombretipocomision == "Recaudo");
        }

        [Fact]
        public void DeliveriesIncidentFollowUpsAndFileCodes_AreFoundByNumberDateAndClassification()
        {
            using var uow = _host.NewUnitOfWork();
            uow.PlaniEntregaRepo.Add(new planientrega { numexterno = "CRM-LIQ-7" });
            var ana = new usuario { nombrecorto = "crm-ana", nombre = "crm-Ana" };
            uow.UsuarioRepo.Add(ana);
            var proceso = new procenegocio { codigo = "CRM-PN", nombre = "Compras" };
            uow.ProceNegocioRepo.Add(proceso);
            uow.Save();
            // The follow-ups reference the saved user's generated id, which is why the user was
            // saved first.
            uow.SegIncidenciaRepo.Add(new[]
            {
                new segincidencia { incidenciaID = 9401, usuarioID = ana.id, comentario = "llamada", fechacreo = new DateTime(2047, 1, 1) },
                new segincidencia { incidenciaID = 9401, usuarioID = ana.id, comentario = "visita", fechacreo = new DateTime(2047, 1, 2) }
            });
            var facturas = new clasifidoc { codigo = "CRMF", nombre = "Facturas", procenegocioID = proceso.id };
            uow.ClasifiDocRepo.Add(facturas);
            uow.Save();
            uow.ArchivoRepo.Add(new[] { new archivo { codigo = "CRMF001", clasifidocID = facturas.id }, new archivo { codigo = "CRMF002", clasifidocID = facturas.id } });
            uow.Save();

            // The lookup by external number returns null when no delivery matches.
            Assert.NotNull(uow.PlaniEntregaRepo.BuscarPorNumExterno("CRM-LIQ-7"));
            Assert.Null(uow.PlaniEntregaRepo.BuscarPorNumExterno("CRM-LIQ-0"));
            // Follow-ups come newest first, each with the user's short name.
            Assert.Equal(new[] { ("visita", "crm-ana"), ("llamada", "crm-ana") }, uow.ContactoRepo.GetSegsIncidencia(9401).Select(s => (s.comentario, s.nomusuario)));
            // The classification already holds CRMF001 and CRMF002, so the next code is its code
            // CRMF followed by 003.
            Assert.Equal("CRMF003", uow.ClasifiDocRepo.GetCodigoarchivo(facturas.id));
            // Classification results carry the name of their business process.
            Assert.Equal("Compras", uow.ClasifiDocRepo.GetclasifidocsResults(new List<int> { facturas.id }).Single(c => c.id == facturas.id).nomprocenegocio);
        }
    }
}
