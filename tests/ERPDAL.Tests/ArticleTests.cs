/*
 * Checks article lookups by code, by barcode and by master. Two variant bases are created under a
 * master base, each with an article of the same code, and a barcode is attached to one variant.
 * The lookups then run in a second unit of work, so they read stored rows and not tracked
 * entities.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class ArticleTests
    {
        private readonly DalHost _host;

        public ArticleTests(DalHost host) => _host = host;

        [Fact]
        public async Task Articles_AreFoundByCodeBarcodeAndMasterVariants()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                var maestro = new articulobase { codigo = "ART-M", nombrebusqueda = "Camisa", empresaID = 1 };
                uow.ArticuloBaseRepo.Add(maestro);
                // The master must be saved first so that its id can become the variants' parent.
                uow.Save();
                var variante1 = new articulobase { codigo = "ART-V1", nombrebusqueda = "Camisa roja", articulobasepadreID = maestro.id, empresaID = 1 };
                var variante2 = new articulobase { codigo = "ART-V2", nombrebusqueda = "Camisa azul", articulobasepadreID = maestro.id, empresaID = 1 };
                uow.ArticuloBaseRepo.Add(new[] { variante1, variante2 });
                uow.Save();
                uow.ArticuloRepo.Add(new[]
                {
                    new articulo { codigo = "ART-M", nombre = "Camisa", articulobaseID = maestro.id },
                    new articulo { codigo = "ART-V1", nombre = "Camisa roja", articulobaseID = variante1.id },
                    new articulo { codigo = "ART-V2", nombre = "Camisa azul", articulobaseID = variante2.id }
                });
                // Only ART-V1 gets a barcode.
                uow.CodbarRepo.Add(new codbar { codbarra = "7701234500011", articuloID = "ART-V1" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // The article is loaded with its base and that base's parent, which is how the
                // master's code is reached.
                var articulo = uow.ArticuloRepo.GetByIDWithIncludeArticuloBase("ART-V1");
                Assert.Equal("ART-M", articulo.articulobase.articulobasepadre.codigo);

                var porCodigoDeBarras = await uow.ArticuloRepo.GetIdArtByCodbarAsync("7701234500011");
                Assert.Equal("ART-V1", Assert.Single(porCodigoDeBarras).articuloID);
                // An unknown barcode yields an empty result rather than an error.
                Assert.Empty(await uow.ArticuloRepo.GetIdArtByCodbarAsync("0000000000000"));

                var variantes = uow.ArticuloRepo.GetVariantsArticle("ART-M");
                // The variants are the articles whose bases have ART-M as parent, in code order,
                // without the master itself.
                Assert.Equal(new[] { "ART-V1", "ART-V2" }, variantes.Select(v => v.articuloID));
            }
        }
    }
}
