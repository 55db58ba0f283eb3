/*
 * Tests two DAL queries against seeded rows. The warehouse test saves the data area first, then
 * reads its warehouses back under three identities set on the unit of work's DC context: no
 * current user, a user with a CONSULTAR permission on one warehouse code, and a user with no
 * permissions. The asset-group test saves two groups and reads them both as a full list and by id.
 */
using ERP.Constants;
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class WarehouseAndAssetTests
    {
        private readonly DalHost _host;

        public WarehouseAndAssetTests(DalHost host) => _host = host;

        [Fact]
        public void Warehouses_AreThoseOfTheCompanyThatTheUserMayConsult()
        {
            int area;
            using (var uow = _host.NewUnitOfWork())
            {
                var ad = new areadatos { nombre = "Sede norte", empresaID = 7 };
                uow.AreaDatosRepo.Add(ad);
                // Saved before the warehouses are built because areadatosID needs the id generated
                // for this row.
                uow.Save();
                area = ad.id;
                uow.BodegaRepo.Add(new[]
                {
                    new bodega { codigo = "PB-1", nombre = "Uno", areadatosID = area },
                    new bodega { codigo = "PB-2", nombre = "Dos", areadatosID = area }
                });
                uow.PermisoRepo.Add(new permiso { operacionID = AsegurableEntidadOperacion.CONSULTAR, usuarioID = 501, datos = "PB-2" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                uow.DC.CurrentTransactionEnterpriseID = 7;
                Assert.Equal(new[] { "PB-2", "PB-1" }, uow.BodegaRepo.GetBodegas(area).Select(b => b.codigo)); // the database owner sees all, by name

                // Setting a user switches GetBodegas to filtering by that user's permiso rows;
                // user 501's row has datos PB-2, which matches only one warehouse code.
                uow.DC.CurrentUser = "ana";
                uow.DC.CurrentUserId = 501;
                Assert.Equal(new[] { "PB-2" }, uow.BodegaRepo.GetBodegas(area).Select(b => b.codigo));

                uow.DC.CurrentUserId = 502; // a user without any permission row sees none
                Assert.Empty(uow.BodegaRepo.GetBodegas(area));
            }
        }

        [Fact]
        public void FixedAssetGroups_AreListedByNameAndFoundById()
        {
            long id;
            using (var uow = _host.NewUnitOfWork())
            {
                var muebles = new atfgrupoactivo { codigo = "MUE", nombre = "Muebles y enseres" };
                uow.AtfGrupoActivoRepo.Add(new[] { muebles, new atfgrupoactivo { codigo = "EQC", nombre = "Equipo de computo" } });
                uow.Save();
                id = muebles.id;
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var todos = uow.AtfGrupoActivoRepo.GetAtfGrupoActivoResults();
                // Filtering to the two seeded codes keeps any other groups in the database out of
                // the comparison. EQC before MUE matches ordering by name, because the "Equipo"
                // name sorts before the "Muebles" one.
                Assert.Equal(new[] { "EQC", "MUE" }, todos.Where(g => g.codigo is "EQC" or "MUE").Select(g => g.codigo));
                Assert.Equal("Muebles y enseres", Assert.Single(uow.AtfGrupoActivoRepo.GetAtfGrupoActivoResults(id.ToString())).nombre);
            }
        }
    }
}
