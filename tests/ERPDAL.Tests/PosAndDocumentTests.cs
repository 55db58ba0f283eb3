/*
 * Runs two database tests against the shared DalHost. The first creates the local POS database at
 * schema version 38 through the host connection, reopens it by the catalog name localpos, upgrades
 * it to 40 and reads __VERSION after each step. The second saves a document with two item lines in
 * one unit of work, then reloads it with its lines in a fresh unit of work and deletes the
 * document and its lines together.
 */
using ERP.DAL.POS;
using ERP.Entities;
using Microsoft.Data.SqlClient;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class PosAndDocumentTests
    {
        private readonly DalHost _host;

        /// <summary>
        /// xUnit injects the shared DalHost, and every unit of work below is opened from it.
        /// </summary>
        public PosAndDocumentTests(DalHost host) => _host = host;

        [Fact]
        public void LocalPosDatabase_IsCreatedAndUpgradedToTheCurrentVersion()
        {
            using (var cn = new SqlConnection(_host.ConnectionString))
                new SalesPosDB(38, "9.1", cn).Create();

            // Keeps the same server but switches the catalog to localpos, so the version checks
            // read the database that Create just made.
            using (var cn = new SqlConnection(new SqlConnectionStringBuilder(_host.ConnectionString) { InitialCatalog = "localpos" }.ToString()))
            {
                cn.Open();
                Assert.Equal(38, Version(cn));
                new SalesPosDB(40, "9.2", cn).Update();
                Assert.Equal(40, Version(cn));
                using var cmd = new SqlCommand("SELECT COUNT(*) FROM __VERSION", cn);
                Assert.Equal(3, (int)cmd.ExecuteScalar());
            }
        }

        private static int Version(SqlConnection cn)
        {
            using var cmd = new SqlCommand("SELECT MAX(schemaversion) FROM __VERSION", cn);
            return (int)cmd.ExecuteScalar();
        }

        [Fact]
        public async Task Document_LoadsWithDetailsAndIsDeletedWithThem()
        {
            int id;
            using (var uow = _host.NewUnitOfWork())
            {
                var doc = new documento { tipo = "FV", numero = "0000000101", fecha = new DateTime(2033, 5, 2), empresaID = 1, vrtotal = 150m };
                doc.itarts = new List<itart>
                {
                    new itart { articuloID = "DOC-A", cantidad = 2, vrtotal = 100m },
                    new itart { articuloID = "DOC-B", cantidad = 1, vrtotal = 50m }
                };
                uow.DocumentoRepo.Add(doc);
                uow.Save();
                id = doc.id;
            }

            // This is a new unit of work, so the lines are read from the database and not from the
            // entities tracked while saving.
            using (var uow = _host.NewUnitOfWork())
            {
                var doc = uow.DocumentoRepo.GetWithDetails(id, includeItarts: true);
                Assert.Equal(2, doc.itarts.Count);
                Assert.Equal(150m, doc.itarts.Sum(i => i.vrtotal));

                // The count of 3 is the document plus its two item lines, all removed by one call.
                Assert.Equal(3, await uow.DocumentoRepo.DeleteWithDetailsAsync(id));
                Assert.Equal(0, uow.ItartRepo.Count(i => i.documentID == id));
            }
        }
    }
}
