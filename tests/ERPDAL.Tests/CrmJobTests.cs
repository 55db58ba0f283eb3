/*
 * Tests of the service-order, loyalty-points, NIIF disclosure and taxonomy, and magnetic-media
 * parameter repositories. Each test seeds rows with a code prefix of its own, saves them and
 * checks what the lookups, filters and orderings return. The service-order test writes in one unit
 * of work and reads and deletes in a second, so the loaded details can't come from the first one's
 * tracked entities.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class CrmJobTests
    {
        private readonly DalHost _host;

        public CrmJobTests(DalHost host) => _host = host;

        [Fact]
        public async Task ServiceOrder_LoadsWithItemsAndPartsAndIsDeletedWithThem()
        {
            // Declared outside the first block, so the generated id survives into the second unit
            // of work.
            long id;
            using (var uow = _host.NewUnitOfWork())
            {
                var orden = new gspedidoservicio { fecha = new DateTime(2045, 5, 1), clienteID = "GS-C", estadolocal = "N" };
                var reparacion = new gsitpedidoservicio { articuloID = "GS-MOTOR", cantidad = 1, tipotransaccion = 2 };
                // The repair item gets one sub-row; the oil item gets none.
                reparacion.gsitreparapedidoservicios.Add(new gsitreparapedidoservicio());
                orden.gsitpedidoservicios.Add(reparacion);
                orden.gsitpedidoservicios.Add(new gsitpedidoservicio { articuloID = "GS-ACEITE", cantidad = 3, tipotransaccion = 1 });
                uow.gspedidoservicioRepo.Add(orden);
                uow.Save();
                id = orden.id;
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var orden = uow.gspedidoservicioRepo.GetWithDetails(id);
                // The sorted counts of repair sub-rows per item, 0 and 1, show that both items and
                // the nested row were loaded.
                Assert.Equal(new[] { 0, 1 }, orden.gsitpedidoservicios.Select(i => i.gsitreparapedidoservicios.Count).OrderBy(n => n));
                // Filtering by tipotransaccion 2 leaves only the motor repair.
                Assert.Equal("GS-MOTOR", Assert.Single(uow.gspedidoservicioRepo.GetItpedidoservicioListResult(2, id)).articuloID);
                Assert.Null(uow.gspedidoservicioRepo.GetWithDetails(-1));

                // Four rows are removed: the order, its two items and the repair sub-row.
                Assert.Equal(4, await uow.gspedidoservicioRepo.DeleteWithDetailsAsync(id));
                Assert.Empty(uow.gspedidoservicioRepo.GetListResult(id));
            }
        }

        [Fact]
        public void LoyaltyPoints_OfAClientInDateOrder()
        {
            using var uow = _host.NewUnitOfWork();
            uow.NovePuntosRepo.Add(new[]
            {
                new novepuntos { clienteID = "PTS-C", fecha = new DateTime(2045, 2, 1), puntos = "30", observa = "compra" },
                new novepuntos { clienteID = "PTS-C", fecha = new DateTime(2045, 1, 1), puntos = "10", observa = "registro" },
                new novepuntos { clienteID = "PTS-OTRO", fecha = new DateTime(2045, 1, 5), puntos = "99" }
            });
            uow.Save();

            // Results are ordered by fecha ascending, so the 1 January "registro" comes before the
            // 1 February "compra". PTS-OTRO's row is excluded.
            Assert.Equal(new[] { "registro", "compra" }, uow.NovePuntosRepo.GetNovePuntosView("PTS-C").Select(p => p.observa));
        }

        [Fact]
        public void NiifDisclosures_NumberedPerTypeAndFoundByNameOrDocument()
        {
            using var uow = _host.NewUnitOfWork();
            uow.RevelacionRepo.Add(new[]
            {
                new revelacion { empresaID = 1, tipo = "NIIF-P", codigo = 4, nombre = "Políticas contables", documentoID = 9101 },
                new revelacion { empresaID = 1, tipo = "NIIF-P", codigo = 7, nombre = "Inventarios" },
                new revelacion { empresaID = 2, tipo = "NIIF-P", codigo = 20, nombre = "Otra empresa" }
            });
            uow.Save();

            // 7 is the highest codigo of the empresaID 1 rows of type NIIF-P, returned as it is.
            // The empresa 2 row with 20 isn't counted.
            Assert.Equal(7, uow.RevelacionRepo.GetCodigoNext("NIIF-P"));
            // A type without rows gives 0.
            Assert.Equal(0, uow.RevelacionRepo.GetCodigoNext("NIIF-SIN"));
            // "contables" matches inside "Políticas contables", the only name that contains it.
            Assert.Equal("Políticas contables", Assert.Single(uow.RevelacionRepo.GetResultBusq("contables")).nombre);
            Assert.NotNull(uow.RevelacionRepo.GetRevelacionPorDocumentoID(9101));
            Assert.Null(uow.RevelacionRepo.GetRevelacionPorDocumentoID(9102));
        }
        [Fact]
        public void NiifTaxonomy_ByComponentInOrder_AndDianMagneticMediaColumns()
        {
            using var uow = _host.NewUnitOfWork();
            var activos = new niiftaxocomponente { codigox = "TX-ACT", nombre = "Activos" };
            var pasivos = new niiftaxocomponente { codigox = "TX-PAS", nombre = "Pasivos" };
            var xbrl = new niifxbrlc { codigo = "ifrs-full", referencia = "NIC 1" };
            uow.NiifTaxoComponenteRepo.Add(new[] { activos, pasivos });
            uow.NiifXBRLcRepo.Add(xbrl);
            // Saving the components and the XBRL row first gives the ids that the taxonomy rows
            // reference.
            uow.Save();
            uow.NiifTaxonomiaRepo.Add(new[]
            {
                new niiftaxonomia { taxocomponenteID = activos.id, xbrlcID = xbrl.id, idx = "2", nombre = "Inventarios" },
                new niiftaxonomia { taxocomponenteID = activos.id, xbrlcID = xbrl.id, idx = "1", nombre = "Efectivo" },
                new niiftaxonomia { taxocomponenteID = pasivos.id, xbrlcID = xbrl.id, idx = "1", nombre = "Proveedores" }
            });
            uow.ParamMediosRepo.Add(new[] { new parammedios { tipo = "columna", valor = 1, nombreamigable = "Pago o abono", formatoID = 1001 }, new parammedios { tipo = "naturaleza", valor = 2 } });
            uow.Save();

            var tx = uow.NiifTaxonomiaRepo.GetBusquedaRes("TX-ACT");
            // The rows of TX-ACT are sorted by idx, "1" before "2", and nomxbrlc carries each
            // row's nombre.
            Assert.Equal(new[] { "Efectivo", "Inventarios" }, tx.Select(t => t.nomxbrlc));
            Assert.All(tx, t => Assert.Equal(("Activos", "NIC 1"), (t.nomtaxocomponente, t.referencia)));
            // Filtering by component id instead of code finds the single liability row.
            Assert.Equal("Proveedores", Assert.Single(uow.NiifTaxonomiaRepo.GetBusquedaRes(nicfID: pasivos.id)).nomxbrlc);
            Assert.Contains(uow.ParamMediosRepo.GetColumnasColumna(), c => c.nombreamigable == "Pago o abono" && c.formatoID == 1001);
            // The only row with valor 1 has tipo "columna", so it stays out of the naturaleza
            // list.
            Assert.DoesNotContain(uow.ParamMediosRepo.GetColumnasNaturaleza(), c => c.valor == 1);
        }
    }
}
