/*
 * Sweeps sales and system repositories against a shared test database. Most tests store their own
 * rows under a code prefix of their own and save. They then read the rows back through repository
 * queries, usually in a second unit of work so the results come from the database. The cases cover
 * commission rules by customer and seller group, article searches, turning an article into a
 * variant, places with their parents, sales routes and their visit plan, warehouses, company and
 * licensee data, and the third-party validator.
 */
using ERP.DAL;
using ERP.Entities;
using ERP.Entities.Results.Commission;
using Microsoft.EntityFrameworkCore;
using Xunit;

namespace ERPDAL.Tests
{
    /// <summary>
    /// These tests share the 'dal' collection, so they get the same DalHost. xUnit runs a
    /// collection serially, so they never run in parallel with the other classes' tests on that
    /// host.
    /// </summary>
    [Collection("dal")]
    public class SalesAndSystemSweepTests
    {
        private readonly DalHost _host;

        public SalesAndSystemSweepTests(DalHost host) => _host = host;

        [Fact]
        public void CommissionRules_ByCustomerGroupAndSellerGroup_FollowTheThirdPartyGroups()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.Add(new grupoter { codigo = "SWG-MAY", nombre = "Mayoristas" });
                uow.TerGrupoRepo.Add(new[]
                {
                    new tergrupo { grupoterID = "SWG-MAY", terceroID = "SWG-C1", predet = true },
                    new tergrupo { grupoterID = "SWG-MAY", terceroID = "SWG-V1", predet = true }
                });
                // The first rule applies to customers of the group on document type SWG-FV, the
                // second to sellers in the group. Below they are told apart by which group field
                // is set.
                uow.ReglaRepo.Add(new[] { new regla { grupoterID = "SWG-MAY", tipodocID = "SWG-FV" }, new regla { grupovendID = "SWG-MAY" } });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal(("SWG-MAY", "Mayoristas"), uow.TerGrupoRepo.GetTerGruposResults("SWG-C1").Select(g => (g.grupoterID, g.nomgrupoter)).Single());
                uow.TerGrupoRepo.GetQuery().Where(tg => tg.grupoterID == "SWG-MAY").ToList(); // the group members, as a loaded document brings them
                var porGrupoCliente = uow.ReglaRepo.GetQuery().Single(r => r.grupoterID == "SWG-MAY");
                var porGrupoVendedor = uow.ReglaRepo.GetQuery().Single(r => r.grupovendID == "SWG-MAY");

                // C1 is a member of the group and the document type matches, so the rule applies.
                // C2 is in no group and is rejected.
                Assert.True(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porGrupoCliente, new VentasComi_Result { clienteID = "SWG-C1", tipo = "SWG-FV" }));
                Assert.False(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porGrupoCliente, new VentasComi_Result { clienteID = "SWG-C2", tipo = "SWG-FV" }));
                // The seller-group rule checks the commission third party of a collection result:
                // V1 is a member and V2 is not.
                Assert.True(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porGrupoVendedor, new RecaudoComi_Result { tercomiID = "SWG-V1" }));
                Assert.False(uow.ReglaRepo.ReglaEsValidaComisionDocGeneral(porGrupoVendedor, new RecaudoComi_Result { tercomiID = "SWG-V2" }));
            }
        }

        [Fact]
        public async Task ArticleSearches_ByWordCodeBarcodeAndPriceList_ReturnTheirColumns()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.Add(new tariva { codigo = "SWA-19", nombre = "SWA IVA 19", piva = "19" });
                uow.DC.Add(new marca { codigo = "SWA-M", nombre = "SWA Marca" });
                uow.DC.Add(new listprecio { codigo = "SWA-L", nombre = "SWA Lista" });
                // SWA-1 gets a brand, a VAT rate, a second code and, further down, a price and a
                // barcode. SWA-2 has none of these, which lets the searches below tell the two
                // apart.
                uow.ArticuloRepo.Add(uow.ArticuloRepo.GetNewArticle(new articulo { codigo = "SWA-1", detalle = "SWA Tornillo largo", marcaID = "SWA-M", tarivaID = "SWA-19", codigo2 = "SWA-T2" }));
                uow.ArticuloRepo.Add(uow.ArticuloRepo.GetNewArticle(new articulo { codigo = "SWA-2", detalle = "SWA Tuerca", tarivaID = "SWA-19" }));
                uow.DC.Add(new precio { articuloID = "SWA-1", listprecioID = "SWA-L", valor = 100, valormiva = 119 });
                uow.DC.Add(new codbar { articuloID = "SWA-1", codbarra = "SWA-7701", cantidad = 1 });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // A word search with a price list brings the list's price (valor 100), the price
                // with VAT (valormiva 119, read back as precioPOS) and the brand name.
                var conPrecio = Assert.Single(await uow.ArticuloRepo.FindArticulo("SWA Torn", listprecioID: "SWA-L"));
                Assert.Equal(("SWA-1", 100m, 119m, "SWA Marca"), (conPrecio.codigo, conPrecio.precio, conPrecio.precioPOS, conPrecio.nommarca));
                // With SoloArticulosSinListPrecio only articles lacking a price in SWA-L come
                // back. SWA-1 has one, so only SWA-2 remains.
                var sinPrecio = await uow.ArticuloRepo.FindArticulo("SWA", SoloArticulosSinListPrecio: true, listprecioID: "SWA-L");
                Assert.Equal(new[] { "SWA-2" }, sinPrecio.Select(a => a.codigo));
                // A null search text is rejected with ArgumentException.
                await Assert.ThrowsAsync<ArgumentException>(() => uow.ArticuloRepo.FindArticulo(null));

                Assert.Equal("SWA-2", Assert.Single(uow.ArticuloRepo.FindArticuloSimple("SWA Tuer")).codigo);
                // Metodo2 finds SWA-1 by its barcode, and in the next check by its second code,
                // with the VAT rate name, the percentage and the brand name joined in.
                var porBarra = Assert.Single(uow.ArticuloRepo.FindArticuloMetodo2Results("SWA-7701"));
                Assert.Equal(("SWA-1", "SWA IVA 19", "19", "SWA Marca"), (porBarra.codigo, porBarra.nomtariva, porBarra.piva, porBarra.nommarca));
                Assert.Equal("SWA-1", Assert.Single(uow.ArticuloRepo.FindArticuloMetodo2Results("SWA-T2")).codigo);
                var barra = Assert.Single(uow.CodbarRepo.GetCodBarResults("SWA-1"));
                Assert.Equal(("SWA-7701", "SWA Tornillo largo", 1m), (barra.codbarra, barra.nomarticulo, barra.cantidad));
            }
        }

        [Fact]
        public void ArticleTurnedIntoAVariant_TakesTheMastersPriceListsAtZero()
        {
            // A single unit of work is used here: the master is read back with its prices after
            // saving, and the conversion then works on tracked entities.
            using var uow = _host.NewUnitOfWork();
            uow.DC.Add(new listprecio { codigo = "SWV-L", nombre = "SWV Lista" });
            uow.ArticuloRepo.Add(uow.ArticuloRepo.GetNewMasterArticle(new articulo { codigo = "SWV-M", detalle = "SWV Camisa" }));
            uow.ArticuloRepo.Add(uow.ArticuloRepo.GetNewArticle(new articulo { codigo = "SWV-1", detalle = "SWV Camisa roja" }));
            uow.DC.Add(new precio { articuloID = "SWV-M", listprecioID = "SWV-L", valor = 50, valormiva = 59.5m });
            uow.Save();
            // Prices are included because the conversion is handed the master together with its
            // price lists.
            var maestro = uow.DC.articulo.Include(a => a.precios).Single(a => a.codigo == "SWV-M");

            // The article is loaded with its base article data. The test expects it to become a
            // variant of the master and to receive one price row per master list, at value 0.
            uow.ArticuloRepo.ConvertirArticuloEnVariante(uow.ArticuloRepo.GetByIDWithIncludeArticuloBase("SWV-1"), maestro);

            Assert.Equal(new[] { "SWV-1" }, uow.ArticuloRepo.GetVariantsArticle("SWV-M").Select(v => v.articuloID));
            var precios = uow.DC.precio.AsNoTracking().Where(p => p.articuloID == "SWV-1" || p.articuloID == "SWV-M").ToList();
            // Ordered by article code, the variant's copied price is 0 and the master's stays 50.
            Assert.Equal(new[] { ("SWV-1", 0m), ("SWV-M", 50m) }, precios.OrderBy(p => p.articuloID).Select(p => (p.articuloID, p.valor)));
        }

        [Fact]
        public void Places_DepartmentsCitiesTownshipsAndNeighbourhoods_AreFoundWithTheirParents()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.Add(new pais { codigo = "SWP", nombre = "SWP Pais" });
                uow.DC.Add(new dpto { codigo = "SWP-05", nombre = "SWP Antioquia", paisID = "SWP" });
                uow.DC.Add(new ciudad { codigo = "SWP-05001", nombre = "SWP Medellin", dptoID = "SWP-05" });
                // A township is stored as a ciudad whose ciudadID points at its parent city.
                // GetCorregimientoResults below finds it and reports the parent's name.
                uow.DC.Add(new ciudad { codigo = "SWP-05001001", nombre = "SWP Santa Elena", dptoID = "SWP-05", ciudadID = "SWP-05001" });
                uow.DC.Add(new barrio { codigo = "SWP-B1", nombre = "SWP Centro", ciudadID = "SWP-05001" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal("SWP Pais", Assert.Single(uow.DptoRepo.GetDptoResults("SWP Antio")).nomPais);
                var ciudad = Assert.Single(uow.CiudadRepo.GetCiudadResults("SWP Medel"));
                Assert.Equal(("SWP-05001", "SWP Antioquia"), (ciudad.codigo, ciudad.nomDpto));
                Assert.Equal("SWP Medellin", Assert.Single(uow.CiudadRepo.GetCorregimientoResults("SWP Santa")).nomCiudad);
                Assert.Equal("SWP Medellin", Assert.Single(uow.BarrioRepo.GetBarrioResults("SWP Cen")).nomCiudad);
                Assert.Empty(uow.CiudadRepo.GetCiudadResults()); // nothing asked, nothing found
                // GetIntegrationCity is asynchronous, and .Result waits for it inside this
                // synchronous test. The result carries the department code, its name and its
                // country code.
                var integracion = uow.CiudadRepo.GetIntegrationCity("SWP-05001").Result;
                Assert.Equal(("SWP-05", "SWP Antioquia", "SWP"), (integracion.DptoID, integracion.Dpto.Nombre, integracion.Dpto.PaisID));
            }
        }

        [Fact]
        public async Task SalesRoutes_ShowTheSellerTheCustomerItsCityAndTheVisitPlan()
        {
            int rutaID;
            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.Add(new ciudad { codigo = "SWR-C", nombre = "SWR Rionegro" });
                uow.DC.Add(new tercero { id = "SWR-V", nombrecompleto = "SWR Vendedora" });
                uow.DC.Add(new tercero { id = "SWR-K", nombrecompleto = "SWR Tienda", ciudadID = "SWR-C" });
                // CreateRutaVen returns a route for the given validity period. Its name and seller
                // are set before the first save gives it an id.
                var ruta = uow.RutaVenRepo.CreateRutaVen(new DateTime(2038, 1, 1), new DateTime(2038, 12, 31));
                ruta.nombre = "SWR Oriente";
                ruta.vendedorID = "SWR-V";
                uow.Save();
                rutaID = ruta.id;
                // The visit needs the saved route id. diasemana 2 shows as Martes, and cada 2 with
                // frecuencia Semanal shows as every two weeks.
                var visita = new rutavendet { rutavenID = ruta.id, clienteID = "SWR-K", orden = 1, diasemana = 2, tipoprogramacion = "Periodica", frecuencia = "Semanal", cada = 2, mar = true, fechainicio = new DateTime(2038, 1, 1), fechafin = new DateTime(2038, 6, 30) };
                uow.RutaVenDetRepo.Add(visita);
                uow.Save();
                // The scheduled occurrence needs the visit's id, hence the second save. It falls
                // inside the January range queried below.
                uow.RutaVenProgramacionRepo.Add(new rutavenprogramacion { rutavendetID = visita.id, fechainicio = new DateTime(2038, 1, 5), fechafin = new DateTime(2038, 1, 5, 23, 0, 0), orden = "1" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal("SWR Vendedora", uow.RutaVenRepo.GetRutasVentaResults().Single(r => r.id == rutaID).nomvende);
                var det = Assert.Single(await uow.RutaVenRepo.GetRutavenDetResults(rutaID));
                Assert.Equal(("SWR Tienda", "Martes", "Periodica"), (det.nomcliente, det.nomdiasemana, det.nomtipoprogramacion));
                // The description text is compared exactly as produced, including the double
                // space.
                Assert.StartsWith("Cada 2 semanas el  martes,", det.DescripcionProgramacion);
                var plan = Assert.Single(await uow.RutaVenProgramacionRepo.GetRutaVenProgramacionByRutaVenIDResults(rutaID, new DateTime(2038, 1, 1), new DateTime(2038, 1, 31)));
                // The client has no street address set, and the location comes back as its city
                // name.
                Assert.Equal(("SWR-K", "SWR Tienda", "SWR Vendedora", "SWR Rionegro"), (plan.ClienteID, plan.NomCliente, plan.NomVendedor, plan.UbicacionDireccion));
                Assert.Equal("SWR Tienda", Assert.Single(uow.RutaVenRepo.GetRouteDay(new DateTime(2038, 1, 5), rutaID)).nomcliente);
                uow.RutaVenDetRepo.CopiarRutaVenDet(det.id, 4); // the visit copied to Thursday
                // No Save is called after the copy, so this query expects the copied visit to be
                // stored already. The days are then 2 and 4.
                Assert.Equal(new short?[] { 2, 4 }, uow.DC.rutavendet.Where(v => v.rutavenID == rutaID).Select(v => (short?)v.diasemana).OrderBy(d => d).ToArray());
                Assert.Equal(2, uow.RutaVenDetRepo.GetById(det.id).diasemana); // the original visit stays on Tuesday
            }
        }

        [Fact]
        public void Warehouses_ShowTheirParentWarehouse()
        {
            using var uow = _host.NewUnitOfWork();
            // The area is saved first so its generated id can be set on both warehouses.
            var area = new areadatos { nombre = "SWB Area", empresaID = 1 };
            uow.DC.Add(area);
            uow.Save();
            uow.BodegaRepo.Add(new[]
            {
                new bodega { codigo = "SWB-P", nombre = "SWB Principal", areadatosID = area.id, empresaID = 1 },
                new bodega { codigo = "SWB-H", nombre = "SWB Anexa", areadatosID = area.id, empresaID = 1, bodegapadre = "SWB-P" }
            });
            uow.Save();

            var bodegas = uow.BodegaRepo.GetBodegasPorAreaDatosResults(area.id, false);
            var anexa = bodegas.Single(b => b.codigo == "SWB-H");
            // The annex reports its parent's code and name and the area name. The principal has no
            // parent, so its parent name is null.
            Assert.Equal(("SWB-P", "SWB Principal", "SWB Area"), (anexa.bodegapadreID, anexa.nombodegapadre, anexa.nomaredatos));
            Assert.Null(bodegas.Single(b => b.codigo == "SWB-P").nombodegapadre);
        }

        [Fact]
        public async Task CompanyCityAndLicenseeAccounts_AreReadThroughTheirCodes()
        {
            using var uow = _host.NewUnitOfWork();
            uow.DC.CurrentTransactionEnterpriseID = 57;
            uow.DC.Add(new dpto { codigo = "SWE-D", nombre = "SWE Cundinamarca" });
            uow.DC.Add(new ciudad { codigo = "SWE-C", nombre = "SWE Chia", dptoID = "SWE-D" });
            uow.EmpresaRepo.Add(new empresa { id = 57, nombre = "SWE Empresa", nit = "SWE-900", ciudadID = "SWE-C" });
            uow.DC.Add(new logoempresa { empresaID = 57 });
            uow.DC.Add(new tercero { id = "SWE-L", nombrecompleto = "SWE Licenciataria", nombrec = "SWE Lic" });
            uow.LicCuentaUsuarioRepo.Add(new liccuentausuario { terceroID = "SWE-L" });
            uow.Save();

            // GetEmpresaWPResults is expected to return only this company, with its city and
            // department names resolved from its city code.
            var wp = Assert.Single(uow.EmpresaRepo.GetEmpresaWPResults());
            Assert.Equal(("SWE Chia", "SWE Cundinamarca"), (wp.ciudad, wp.dpto));
            Assert.Equal("SWE Chia", uow.EmpresaRepo.CiudadEmpresa().nombre);
            // Accounts are found by a fragment of the licensee's full name. The commercial name
            // comes from the third party's nombrec.
            var cuenta = Assert.Single(await uow.LicCuentaUsuarioRepo.SearchUserAccountsResults("SWE Licen"));
            Assert.Equal(("SWE-L", "SWE Lic"), (cuenta.TerceroID, cuenta.NombreComercialLicenciatario));
        }

        [Fact]
        public void ThirdPartyValidator_ReadsTheCompanyRulesThroughTheSavedConnection()
        {
            // Points the saved connection at the test database. The validator is created below
            // without a unit of work, and the test expects it to read the company rules through
            // this connection.
            CambiarCS.CambiarConexion(_host.ConnectionString);
            using (var uow = _host.NewUnitOfWork())
            {
                // A company row is added only when none exists, so the validator finds one
                // whatever ran before.
                if (!uow.DC.empresa.Any())
                {
                    uow.EmpresaRepo.Add(new empresa { id = 58, nombre = "SWT Empresa" });
                    uow.Save();
                }
            }

            // The id ends in a space and no name is given, which should produce the two messages
            // checked next. The second third party has a name and an id without trailing spaces,
            // and it passes.
            var errores = new ValidadorTercero().Validate(new tercero { id = "SWT-1 ", claseid = "C", direccion = "Calle 1" }).Errors.Select(e => e.ErrorMessage).ToList();

            Assert.Contains("La identificación tiene espacios al final", errores);
            Assert.Contains("Debe especificar un nombre válido", errores);
            Assert.True(new ValidadorTercero().Validate(new tercero { id = "SWT-2", claseid = "C", nombre = "Ana", direccion = "Calle 1 # 2-3" }).IsValid);
        }
    }
}
