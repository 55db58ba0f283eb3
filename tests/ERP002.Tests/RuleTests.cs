using ERP.API;
using ERP.Views;
using Xamarin.Forms;
using XamarinFormsPlatform;
using Xunit;

namespace ERP002.Tests
{
    /// <summary>The rules the jobs rest on.</summary>
    public class RuleTests
    {
        [Fact]
        public void CallsWithAnExpiredSessionGiveNoData()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            object report = "unset";
            StandInPlatform.Invoke(async () => report = await new StockAPI().GetStockReport("C1001"));
            Assert.NotNull(report);

            Application.Current.Properties["Token"] = "expired";
            StandInPlatform.Invoke(async () => report = await new StockAPI().GetStockReport("C1001"));
            Assert.Null(report); // the server answered 401
        }
    }
}
