using ERP.Entities;
using Xunit;

namespace ERPDAL.Tests
{
    [Collection("dal")]
    public class PayrollAndSalesTests
    {
        private readonly DalHost _host;

        public PayrollAndSalesTests(DalHost host) => _host = host;

        [Fact]
        public void Vacations_AccrueFifteenDaysAYearSinceTheLastPaidVacation()
        {
            using var uow = _host.NewUnitOfWork();
            var contrato = new contrato { fechaini = DateTime.Today.AddDays(-720), fvacacionpagas = DateTime.Today.AddDays(-360) };
            Assert.Equal(15m, uow.NovedadRepo.CalcularDiasAcumVacaciones(contrato));

            contrato.fvacacionpagas = null; // without paid vacations the contract start counts
            Assert.Equal(30m, uow.NovedadRepo.CalcularDiasAcumVacaciones(contrato));
            Assert.True(uow.NovedadRepo.ValidarDiasVacacionesATomar(30, 15));
            Assert.False(uow.NovedadRepo.ValidarDiasVacacionesATomar(10, 15));
        }

        [Fact]
        public async Task Promotions_InForceAreThoseActiveForTheDateAndHour()
        {
            using (var uow = _host.NewUnitOfWork())
            {
                uow.PromocionRepo.Add(new[]
                {
                    new promocion { nombre = "Todo el dia", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31) },
                    new promocion { nombre = "Hora feliz", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31), horaini = new TimeSpan(17, 0, 0), horafin = new TimeSpan(19, 0, 0) },
                    new promocion { nombre = "Inactiva", fechaini = new DateTime(2032, 3, 1), fechafin = new DateTime(2032, 3, 31), inactivo = true },
                    new promocion { nombre = "Abril", fechaini = new DateTime(2032, 4, 1), fechafin = new DateTime(2032, 4, 30) }
                });
                uow.Save();
            }

            using (var uow = _host.NewUnitOfWork())
            {
                var manana = await uow.PromocionRepo.GetPromocionesVigentesAsync(new DateTime(2032, 3, 10), new TimeSpan(10, 0, 0));
                Assert.Equal(new[] { "Todo el dia" }, manana.Select(p => p.nombre));

                var tarde = await uow.PromocionRepo.GetPromocionesVigentesAsync(new DateTime(2032, 3, 10), new TimeSpan(18, 0, 0));
                Assert.Equal(new[] { "Todo el dia", "Hora feliz" }, tarde.Select(p => p.nombre));
            }
        }
    }
}
