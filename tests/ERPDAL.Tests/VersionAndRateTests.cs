/*
 * Exercises two repositories through separate units of work from the shared DalHost, so each
 * step's writes must be stored before the next unit reads them. The version test seeds one row per
 * application and checks which rows CreateNextVersions adds. The rate test calls
 * CrearActualizarTasacambiopar twice for one currency pair and checks that the second call
 * replaces the factor rather than adding a row.
 */
using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class VersionAndRateTests
    {
        private readonly DalHost _host;

        public VersionAndRateTests(DalHost host) => _host = host;

        [Fact]
        public void AppVersions_NextRevisionOrNextBuildWhenTheRevisionIsZero()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.LicVersionAplicacionRepo.Add(new[]
                {
                    new licversionaplicacion { aplicacion = 31, vmayor = 2, vmenor = 3, vcompilacion = 10, vrevision = 5 },
                    new licversionaplicacion { aplicacion = 32, vmayor = 1, vmenor = 0, vcompilacion = 4, vrevision = 0 }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                // Application 31 starts at revision 5, so asking for 2 is expected to add
                // revisions 6 and 7 beside it. Application 32 has revision 0, so its single call
                // is expected to add build 5 with revision 0 instead. This unit calls no Save, so
                // the reads below rely on the method storing its rows itself.
                uow.LicVersionAplicacionRepo.CreateNextVersions(31, 2);
                uow.LicVersionAplicacionRepo.CreateNextVersions(32);
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var app31 = uow.LicVersionAplicacionRepo.GetQuery(v => v.aplicacion == 31).Select(v => v.vrevision).OrderBy(r => r).ToList();
                Assert.Equal(new[] { 5, 6, 7 }, app31);
                var app32 = uow.LicVersionAplicacionRepo.GetQuery(v => v.aplicacion == 32).OrderBy(v => v.vcompilacion).ToList();
                Assert.Equal(new[] { 4, 5 }, app32.Select(v => v.vcompilacion));
                Assert.All(app32, v => Assert.Equal(0, v.vrevision));
            }
        }

        [Fact]
        public void ExchangeRate_IsCreatedThenUpdatedForTheCurrencyPair()
        {
            using (var uow = _host.NewUnitOfWork())
                uow.TasaCambioParRepo.CrearActualizarTasacambiopar("USD", "COP", 3950.5m);
            using (var uow = _host.NewUnitOfWork())
                uow.TasaCambioParRepo.CrearActualizarTasacambiopar("USD", "COP", 4010.25m);

            using (var uow = _host.NewUnitOfWork())
            {
                Assert.Equal(4010.25m, uow.TasaCambioParRepo.GetTasacambiopar("USD", "COP").factor);
                // A count of exactly 1 shows the second call updated the existing pair instead of
                // inserting a duplicate; an unknown pair gives null rather than throwing.
                Assert.Equal(1, uow.TasaCambioParRepo.Count(t => t.monedaext == "USD" && t.monedaloc == "COP"));
                Assert.Null(uow.TasaCambioParRepo.GetTasacambiopar("EUR", "COP"));
            }
        }
    }
}
