/*
 * Exercises the generic repository and unit-of-work operations on bodega rows: add and save, read
 * by key, count by predicate, update, a rolled-back transaction, delete by predicate and removal
 * by key. Each step runs in a new unit of work, so every read reflects what reached the database
 * rather than tracked entities.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class CrudTests
    {
        private readonly DalHost _host;

        public CrudTests(DalHost host) => _host = host;

        [Fact]
        public async Task UnitOfWork_SavesReadsAndRollsBackThroughRepositories()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.BodegaRepo.Add(new[] { new bodega { codigo = "CRUD1", nombre = "Central" }, new bodega { codigo = "CRUD2", nombre = "Norte" } });
                // Save returns the number of rows written, here the two warehouses.
                Assert.Equal(2, uow.Save());
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal("Norte", uow.BodegaRepo.GetById("CRUD2").nombre);
                Assert.Equal(2, uow.BodegaRepo.Count(b => b.codigo.StartsWith("CRUD")));

                var bodega = uow.BodegaRepo.Get(b => b.codigo == "CRUD1");
                bodega.nombre = "Central 2";
                // The loaded entity is marked updated and the rename is saved; the next unit of
                // work reads "Central 2".
                uow.BodegaRepo.Update(bodega);
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal("Central 2", uow.BodegaRepo.GetById("CRUD1").nombre);

                // a transaction that is rolled back leaves no row behind
                using (var tx = ((Binapps.Common.Data.Core.Repositories.IUnitOfWork)uow).BeginTransaction())
                {
                    // The row is saved inside the transaction and then rolled back, so the next
                    // unit of work doesn't find CRUD3.
                    uow.BodegaRepo.Add(new bodega { codigo = "CRUD3", nombre = "Temporal" });
                    uow.Save();
                    tx.RollBack();
                }
            }

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Null(uow.BodegaRepo.GetById("CRUD3"));
                // DeleteAsync returns the number of rows it removed: CRUD1 and CRUD2, since CRUD3
                // never stayed.
                Assert.Equal(2, await uow.BodegaRepo.DeleteAsync(b => b.codigo.StartsWith("CRUD")));
                Assert.Equal(0, uow.BodegaRepo.Count(b => b.codigo.StartsWith("CRUD")));
            }
        }

        [Fact]
        public void Remove_DeletesAnEntityBuiltWithItsKeyOnly()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.BodegaRepo.Add(new bodega { codigo = "REM1", nombre = "Retirada" });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // A new bodega holding only the key, in a context that never loaded REM1, is
                // enough for Remove and Save to delete the row.
                uow.BodegaRepo.Remove(new bodega { codigo = "REM1" });
                uow.Save();
                Assert.Null(uow.BodegaRepo.GetById("REM1"));
            }
        }
    }
}
