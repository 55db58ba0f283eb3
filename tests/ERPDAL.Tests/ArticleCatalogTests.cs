/*
 * Checks article catalogue queries: supplier prices, tags, brands, lines, presentations, the group
 * hierarchy, variant generation and costing suggestions. Each test seeds prefixed rows and saves
 * before it creates rows that need generated ids. Where a later step must see stored data and not
 * tracked entities, it opens a new unit of work. The variant test runs suggest, combine and create
 * in that order, then reads the created articles back in a third unit of work.
 */
using ERP.Entities;
using ERP.Entities.Results.Article;
using Microsoft.EntityFrameworkCore;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class ArticleCatalogTests
    {
        private readonly DalHost _host;

        public ArticleCatalogTests(DalHost host) => _host = host;

        [Fact]
        public async Task SupplierPrices_CarryTheSuppliersName_AndASuppliersArticlesComeFromItsPricesAndPurchases()
        {
            using var uow = _host.NewUnitOfWork();
            uow.TerceroRepo.Add(new tercero { id = "PVA-P", nombrecompleto = "Aceros SAS", esproveedor = true });
            uow.ArticuloRepo.Add(new[] { new articulo { codigo = "PVA-A", nombre = "Varilla" }, new articulo { codigo = "PVA-B", nombre = "Alambre" } });
            // PVA-B has only a purchase by the supplier and no price row, so it can only be found
            // through purchase history.
            uow.DC.Set<arthistocompra>().Add(new arthistocompra { articuloID = "PVA-B", ProveedorID = "PVA-P", empresaID = 1 });
            // Two price rows for PVA-A from the same supplier: an active one with cost and date
            // range, and an inactive one with no cost.
            uow.ProvArtRepo.Add(new[]
            {
                new provart { articuloID = "PVA-A", proveedorID = "PVA-P", activo = true, vrcosto = 12.5m, refprovee = "V-3/8", fechadesde = new DateTime(2048, 1, 1), fechahasta = new DateTime(2048, 12, 31) },
                new provart { articuloID = "PVA-A", proveedorID = "PVA-P", activo = false, refprovee = "V-OLD" }
            });
            uow.Save();

            var precios = await uow.ProvArtRepo.GetProvartResults("PVA-A");
            // Both the active and the inactive price are returned, the missing cost reads as 0,
            // and sorting by reference gives a fixed order.
            Assert.Equal(new[] { ("Aceros SAS", "V-3/8", 12.5m), ("Aceros SAS", "V-OLD", 0m) }, precios.OrderBy(p => p.refprovee).Select(p => (p.nomproveedor, p.refprovee, p.vrcosto)));
            Assert.Empty(await uow.ProvArtRepo.GetProvartResults("PVA-NO"));
            // PVA-A is found through its prices and PVA-B through its purchase. The unknown
            // supplier id adds nothing.
            Assert.Equal(new[] { "PVA-A", "PVA-B" }, (await uow.ArticuloRepo.GetArticuloIdsByDimensions(new List<string> { "PVA-P", "PVA-NO" })).OrderBy(a => a));
            // Only one DTO for PVA-A is expected although two price rows exist, and it carries the
            // active row's end date.
            Assert.Equal(new DateTime(2048, 12, 31), Assert.Single(uow.ProvArtRepo.GetProvartDTOs(), p => p.articuloID == "PVA-A").fechahasta);
        }

        [Fact]
        public void TagsBrandsLinesAndPresentations_AreListedWithTheirNames()
        {
            using var uow = _host.NewUnitOfWork();
            uow.ArticuloRepo.Add(new articulo { codigo = "TAG-A", nombre = "Pintura", detalle = "Pintura blanca" });
            var oferta = new arttag { nombre = "TAG Oferta", empresaID = 1 };
            var nuevo = new arttag { nombre = "TAG Nuevo", empresaID = 1 };
            uow.ArtTagRepo.Add(new[] { oferta, nuevo });
            uow.MarcaRepo.Add(new marca { codigo = "TAG-M1", nombre = "Pinturas" });
            uow.LineaRepo.Add(new[] { new linea { codigo = "TAG-L2", nombre = "TAG Vinilos" }, new linea { codigo = "TAG-L1", nombre = "TAG Esmaltes" } });
            var galon = new presentacion { articuloID = "TAG-A", nombrepres = "Galon", factor = 4 };
            uow.PresentacionRepo.Add(galon);
            // This save assigns the tag ids, and it stores brand TAG-M1 before TAG-M2 names it as
            // parent.
            uow.Save();
            uow.ArticuloArtTagRepo.Add(new[] { new articuloarttag { articuloID = "TAG-A", arttagID = oferta.id }, new articuloarttag { articuloID = "TAG-A", arttagID = nuevo.id } });
            uow.MarcaRepo.Add(new marca { codigo = "TAG-M2", nombre = "Pinturas mate", marcapadreID = "TAG-M1" });
            uow.Save();

            var etiquetas = uow.ArticuloArtTagRepo.GetArticuloArtTagResults("TAG-A");
            // Tags come back in name order, Nuevo before Oferta, paired with the article's detalle
            // rather than its nombre.
            Assert.Equal(new[] { ("TAG Nuevo", "Pintura blanca"), ("TAG Oferta", "Pintura blanca") }, etiquetas.Select(t => (t.nomarttag, t.nomarticulo)));
            // The tag lookup takes the id as a string.
            Assert.Equal("TAG Oferta", Assert.Single(uow.ArtTagRepo.GetArtTagResults(oferta.id.ToString())).nombre);
            // The child brand carries its parent's name.
            Assert.Equal("Pinturas", uow.MarcaRepo.GetMarcasResults().Single(m => m.codigo == "TAG-M2").nommarcapadre);
            // Lines are listed by code although L2 was inserted first.
            Assert.Equal(new[] { "TAG-L1", "TAG-L2" }, uow.LineaRepo.GetLineasResults().Select(l => l.codigo).Where(c => c.StartsWith("TAG-")));
            // The gallon presentation yields its factor 4, and a null presentation id yields 1.
            Assert.Equal((4, 1), (uow.PresentacionRepo.ObtenerFactorPresentacion(galon.id), uow.PresentacionRepo.ObtenerFactorPresentacion((int?)null)));
        }

        [Fact]
        public async Task Groups_HierarchyIsFollowedUpToTheRootAndDownToTheLeaves()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                // Each group is saved before its child names it as parent.
                uow.GrupoRepo.Add(new grupo { codigo = "GRP-1", nombre = "Ferreteria" });
                uow.Save();
                uow.GrupoRepo.Add(new grupo { codigo = "GRP-2", nombre = "Tornilleria", grupopadre = "GRP-1" });
                uow.Save();
                uow.GrupoRepo.Add(new grupo { codigo = "GRP-3", nombre = "Tornillo fino", grupopadre = "GRP-2" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Names are joined from the root down to the given group, separated by " / ".
                Assert.Equal("Ferreteria / Tornilleria / Tornillo fino", uow.GrupoRepo.GetJerarqNoms(uow.GrupoRepo.GetById("GRP-3")));
                var grupos = await uow.GrupoRepo.GetAllWithHierarchy(new List<string> { "GRP-2" });
                // JerarqIds lists the group itself first and then its ancestors up to the root.
                Assert.Equal(new[] { "GRP-2", "GRP-1" }, Assert.Single(grupos).JerarqIds);
                var todos = uow.GrupoRepo.GetQuery().ToList();
                // Children are resolved from the preloaded list: the group itself followed by its
                // descendant GRP-3.
                Assert.Equal(new[] { "GRP-2", "GRP-3" }, uow.GrupoRepo.GetHijosMultiplesIds(new List<GrupoResult> { new GrupoResult { codigo = "GRP-2" } }, todos));
                Assert.Equal(new[] { "GRP-3", "GRP-2", "GRP-1" }, Assert.Single(await uow.GrupoRepo.GetAllWithHierarchy(new List<string> { "GRP-3" })).JerarqIds);
            }
        }

        [Fact]
        public void Variants_AreSuggestedForEachCombinationOfTheMastersAttributes_AndCreatedOnce()
        {
            int maestroID;
            using (var uow = _host.NewUnitOfWork())
            {
                var tipo = new arttipoatributo { nombre = "VAR Texto", eslistafija = true };
                uow.ArtTipoAtributoRepo.Add(tipo);
                uow.Save();
                var color = new artatributo { nombre = "VAR Color", tipoatributoID = tipo.id };
                var talla = new artatributo { nombre = "VAR Talla", tipoatributoID = tipo.id };
                uow.ArtAtributoRepo.Add(new[] { color, talla });
                // Values 0 and 1 belong to color and 2 and 3 to size, as the pairs below assign
                // them.
                var valores = new[] { "Rojo", "Azul", "S", "M" }.Select(v => new artvalor { artvalortexto = new artvalortexto { valortexto = v } }).ToArray();
                uow.artvalorRepo.Add(valores);
                var maestro = new articulobase { codigo = "VAR", nombrebusqueda = "Camisa", empresaID = 1 };
                uow.ArticuloBaseRepo.Add(maestro);
                uow.Save();
                maestroID = (int)maestro.id;
                uow.ArticuloRepo.Add(new articulo { codigo = "VAR", nombre = "Camisa", detalle = "Camisa", articulobaseID = maestro.id });
                foreach (var (atributo, valor) in new[] { (color, valores[0]), (color, valores[1]), (talla, valores[2]), (talla, valores[3]) })
                    uow.ArtValorAtributoArticuloMaestroRepo.Add(new artvaloratributoarticulomaestro { articulobasemaestroID = maestro.id, atributoID = atributo.id, valorID = valor.id });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var sugeridas = uow.ArtVarianteCombinacionRepo.SugerirCombinaciones(maestroID);
                var combinadas = uow.ArtVarianteCombinacionRepo.Combinar(sugeridas, false);
                // 2 colors × 2 sizes give 4 combinations. Codes are the master's code plus a
                // sequence, with color varying slowest and size fastest.
                Assert.Equal(new[] { "VAR-1 Rojo S", "VAR-2 Rojo M", "VAR-3 Azul S", "VAR-4 Azul M" }, combinadas.Select(c => $"{c.codigo_variante} {c.valorgenerico}"));
                // The master is loaded with its supplier prices and prices included for the
                // creation step.
                var articuloMaestro = uow.ArticuloRepo.GetQuery().Include(a => a.provarts).Include(a => a.precios).Single(a => a.codigo == "VAR");
                Assert.True(uow.ArtVarianteCombinacionRepo.CrearCombinaciones(combinadas, sugeridas, articuloMaestro, true, false));
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var variante = uow.ArticuloRepo.GetById("VAR-4");
                // The variant's detalle is the master's name followed by its values.
                Assert.Equal("Camisa Azul M", variante.detalle);
                Assert.Equal("VAR", uow.ArticuloBaseRepo.GetWithRelationsById(variante.articulobaseID).articulobasepadre.codigo);
                var otraVez = uow.ArtVarianteCombinacionRepo.SugerirCombinaciones(maestroID);
                // After creation, a new run returns eight suggestions, each flagged as existing,
                // so none would be created again.
                Assert.Equal(8, otraVez.Count);
                Assert.All(otraVez, c => Assert.True(c.Existente));
            }
        }

        [Fact]
        public async Task CostingSuggestions_StartAtTheFirstUncostedMovementOfEachArticle()
        {
            // A dedicated company id keeps the seeded movements apart from other tests' data.
            const int empresa = 84;
            using var uow = _host.NewUnitOfWork();
            uow.ArticuloRepo.Add(new[] { new articulo { codigo = "CST-A", nombre = "Cable" }, new articulo { codigo = "CST-B", nombre = "Cinta" } });
            // CST-A has movements on 5 March (estadocosto 100) and 5 February (101). CST-B has a
            // single movement with estadocosto 0.
            uow.ItInventRepo.Add(new[]
            {
                new itinvent { articuloID = "CST-A", empresaID = empresa, estadocosto = 100, fecha = new DateTime(2049, 3, 5) },
                new itinvent { articuloID = "CST-A", empresaID = empresa, estadocosto = 101, fecha = new DateTime(2049, 2, 5) },
                new itinvent { articuloID = "CST-B", empresaID = empresa, estadocosto = 0, fecha = new DateTime(2049, 1, 5) }
            });
            uow.Save();
            uow.DC.CurrentTransactionEnterpriseID = empresa;

            var sugeridos = await uow.ItInventRepo.GetArticulosSugeridosParaCosteo();
            // CST-B is not suggested. CST-A starts from its earlier movement, 5 February, not 5
            // March.
            Assert.Equal(("CST-A", new DateTime(2049, 2, 5)), (Assert.Single(sugeridos).ArticuloID, sugeridos[0].FechaDesdeRecosteo));
        }
    }
}
