/*
 * Checks two rules the user jobs depend on: an API call made with a session token the server
 * rejects returns null instead of data, and a check-in page taken off the navigation stack stops
 * updating its clock.
 */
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
            // The report starts as a non-null value, so NotNull shows that the first call, made
            // with the session's own token, actually returned data.
            object report = "unset";
            StandInPlatform.Invoke(async () => report = await new StockAPI().GetStockReport("C1001"));
            Assert.NotNull(report);

            // Overwriting the stored token makes the next call use a session token the server
            // rejects.
            Application.Current.Properties["Token"] = "expired";
            StandInPlatform.Invoke(async () => report = await new StockAPI().GetStockReport("C1001"));
            Assert.Null(report); // the server answered 401
        }

        [Fact]
        public void ClosedCheckInPageStopsItsClock()
        {
            using var s = new AppSession();
            s.LogIn("operator", "operator1");
            s.WaitFor<MainPageDetail>();
            s.Tap("UtilityStack");
            s.WaitFor<UtilityPage>();
            s.Tap("OutlookStack");
            var page = s.WaitFor<CheckinPage>();
            StandInPlatform.Invoke(() => page.Navigation.PopAsync());
            s.WaitFor<UtilityPage>();
            var shown = page.checkinoutmodel.CurrentTime;
            var end = System.DateTime.Now.AddSeconds(2.5);
            // RunUntil runs the main loop for 2.5 seconds, so any timer the page still had would
            // fire and change CurrentTime.
            StandInPlatform.RunUntil(() => System.DateTime.Now > end);
            Assert.Equal(shown, page.checkinoutmodel.CurrentTime);
        }
    }
}
