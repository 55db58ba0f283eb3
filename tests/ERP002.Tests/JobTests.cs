using System.Linq;
using ERP.Models;
using ERP.Views;
using Xamarin.Forms;
using XamarinFormsPlatform;
using Xunit;

namespace ERP002.Tests
{
    /// <summary>One test a job, each from the app's start as a new user would go.</summary>
    public class JobTests
    {
        [Fact]
        public void RegisterWithACompanyFromTheList()
        {
            using var s = new AppSession();
            // The registration link has no name, so it is found as the first label on the login
            // page that has a gesture recognizer.
            s.Tap(s.Find<Label>(l => l.GestureRecognizers.Count > 0));
            s.WaitFor<RegistrationPage>();
            var picker = s.Named<Picker>("Company");
            // The picker lists the company names in this order, so SelectedIndex 1 below picks
            // "Borealis Forge".
            Assert.Equal(new[] { "Acme Castings", "Borealis Forge", "Cobalt Machining" }, picker.ItemsSource.Cast<string>());

            s.Fill("Name", "New Hand");
            s.Fill("User Name", "newhand");
            s.Fill("Password", "pw1");
            s.Fill("Email ID", "new@hand.test");
            // Setting SelectedIndex directly stands in for choosing from the picker's list.
            picker.SelectedIndex = 1;
            s.Click("Register");
            Assert.Equal("Registration Failed", s.Alert().Message); // no phone number
            // The rejected form stays filled in, so only the phone number is added before trying
            // again.
            Assert.IsType<RegistrationPage>(s.Current);

            s.Fill("Phone Number", "5550199");
            s.Click("Register");
            Assert.Equal("Success", s.Alert().Title);
            s.WaitFor<LoginPage>();

            s.LogIn("newhand", "pw1");
            s.WaitFor<MainPageDetail>();
            // AppSession clears the stored properties before the app starts, so this SiteId can
            // only have been stored by this login, after registering with the second company.
            Assert.Equal("BOR", Application.Current.Properties["SiteId"]);
        }

        [Fact]
        public void LogInAsMobileUserShowsOnlyUtility()
        {
            using var s = new AppSession();
            s.LogIn("operator", "wrong");
            // A wrong password shows no alert: the page shows its messageLabel instead, so the
            // test waits for that label to become visible.
            StandInPlatform.RunUntil(() => s.Named<Label>("messageLabel").IsVisible);
            Assert.IsType<LoginPage>(s.Current);

            s.LogIn("operator", "operator1");
            s.WaitFor<MainPageDetail>();
            Assert.IsType<MainPage>(Application.Current.MainPage);
            // Shown walks from the view up through its parents, so a tile counts as hidden when
            // any container around it is hidden.
            Assert.True(s.Shown("UtilityStack"));
            Assert.False(s.Shown("WoStack"));
        }

        [Fact]
        public void WorkOrdersSearchScrollRefreshAndDetail()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            // The manager sees the work order tile but not the utility tile, the reverse of what
            // the operator sees.
            Assert.True(s.Shown("WoStack"));
            Assert.False(s.Shown("UtilityStack"));
            s.Tap("WoStack");
            s.WaitFor<WorkOrderPage>();

            s.Click("Search");
            Assert.Equal("Please enter Company name and CRN#", s.Alert().Message);

            s.Fill("Company Name", "Acme Castings");
            s.Fill("CRN number", "C1001");
            s.Click("Search");
            var list = s.Named<ListView>("WorkorderView");
            // A search shows a first page of 10 work orders.
            Assert.Equal(10, AppSession.Items<Workorder>(list).Count);
            Assert.Equal("Acme Castings", s.Named<Label>("HeadingText").Text);

            // Sending CellAppearing for the last templated cell acts like scrolling to the end of
            // the list, which loads more rows.
            void ScrollToEnd()
            {
                var items = AppSession.Items<Workorder>(list);
                var cell = list.TemplatedItems[items.Count - 1];
                StandInPlatform.Invoke(() => list.SendCellAppearing(cell));
            }
            ScrollToEnd();
            ScrollToEnd();
            ScrollToEnd();
            var all = AppSession.Items<Workorder>(list);
            // After three scrolls the list holds 23 rows, and all 23 work order numbers are
            // distinct, so no page of rows was added twice.
            Assert.Equal(23, all.Count);
            Assert.Equal(23, all.Select(w => w.wonum).Distinct().Count());

            // Pulling to refresh goes back to the first 10 rows, and IsRefreshing is off again
            // once Invoke returns.
            StandInPlatform.Invoke(() => list.BeginRefresh());
            Assert.Equal(10, AppSession.Items<Workorder>(list).Count);
            Assert.False(list.IsRefreshing);

            var chosen = AppSession.Items<Workorder>(list)[0];
            StandInPlatform.Invoke(() => list.SelectedItem = chosen);
            var detail = s.WaitFor<WorkorderDetail>();
            // The detail page gets the same Workorder object that was selected, not a copy, and
            // its labels show that object's wonum and fai.
            Assert.Same(chosen, detail.SelectedWorkOrder);
            Assert.NotNull(s.Find<Label>(l => l.Text == chosen.wonum));
            Assert.NotNull(s.Find<Label>(l => l.Text == chosen.fai));
        }

        [Fact]
        public void SalesOrdersByCompanyAndPoNumber()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            s.Tap("SalesStack");
            var page = s.WaitFor<SalesOrderPage>();

            s.Fill("Company Name", "Acme Castings");
            s.Click("Search");
            Assert.Equal("Please Enter company name and PO#", s.Alert().Message);
            // RunUntilIdle lets any pending work finish before the list is checked, so the empty
            // list shows that nothing was loaded without a PO number.
            StandInPlatform.RunUntilIdle();
            Assert.Empty(page.salesorders);

            s.Fill("PO Number", "PO-7001");
            s.Click("Search");
            // PO-7001 gives three lines, numbered "1" to "3" in order, and every line carries that
            // PO number.
            Assert.Equal(new[] { "1", "2", "3" }, page.salesorders.Select(o => o.po_linenum));
            Assert.All(page.salesorders, o => Assert.Equal("PO-7001", o.ponum));
            Assert.Equal(60, page.salesorders[0].po_bal_qty);
            Assert.Equal("Green", page.salesorders[0].color);
        }

        [Fact]
        public void OutlookReportByCrn()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            s.Tap("ReportStack");
            s.WaitFor<ReportPage>();
            s.Tap("OutlookStack");
            var page = s.WaitFor<OutlookPage>();

            s.Fill("CRN#", "C1001");
            s.Click("Search");
            // Assert.Equal compares the whole text exactly, including the double space the app's
            // message has.
            Assert.Equal("Please enter  CRN# and Trigger", s.Alert().Message);

            s.Fill("Trigger", "3");
            s.Click("Search");
            Assert.True(s.Named<View>("SummaryAreaOutLine").IsVisible);
            // The summary grid's BindingContext is the Outlook report object, so the test checks
            // its fields rather than the labels.
            var report = (Outlook)s.Named<Grid>("SummaryArea").BindingContext;
            Assert.Equal("PN-100", report.generalinfo.partnumber);
            Assert.Equal("53", report.generalinfo.fg);
            Assert.Equal("Green", report.generalinfo.colorval);
            // The WW keys must come in this order: WW10, WW11, WW12.
            Assert.Equal(new[] { "WW10", "WW11", "WW12" }, report.wwinfo.Keys);
            Assert.Equal("25", report.wwinfo["WW10"]);
            Assert.Equal("90", report.poinfo["PO-7001"]);
        }

        [Fact]
        public void StockReportWithTotalsAndGroups()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            s.Tap("ReportStack");
            s.WaitFor<ReportPage>();
            s.Tap("StockStack");
            s.WaitFor<StockPage>();

            s.Click("Search");
            Assert.Equal("Please enter  CRN#", s.Alert().Message);

            s.Fill("CRN number", "C1001");
            s.Click("Search");
            Assert.True(s.Named<View>("SummaryAreaOutLine").IsVisible);
            var totals = (StockReport)s.Named<Grid>("SummaryArea").BindingContext;
            // The tuple checks all four totals in one assertion, in the order GRN, dispatch,
            // total, GRN quarantine.
            Assert.Equal((20, 53, 52, 3), (totals.TotalForGRN, totals.TotalForDisp, totals.Total, totals.TotalGRNQuar));
            // The stock list is grouped, so its ItemsSource is read as groupings: two rows for
            // PN-100, then one for PN-101.
            var groups = ((System.Collections.IEnumerable)s.Named<ListView>("StockListView").ItemsSource).Cast<System.Linq.IGrouping<object, Stock>>().ToList();
            Assert.Equal(new[] { 2, 1 }, groups.Select(g => g.Count()));
            Assert.Equal(new[] { "PN-100", "PN-101" }, groups.Select(g => g.First().PartNo));
        }

        [Fact]
        public void CheckInBreakCheckOutAndStatusOnReturn()
        {
            using var s = new AppSession();
            s.LogIn("operator", "operator1");
            s.WaitFor<MainPageDetail>();
            s.Tap("UtilityStack");
            s.WaitFor<UtilityPage>();
            s.Tap("OutlookStack");
            s.WaitFor<CheckinPage>();
            Assert.False(s.Button("Break").IsEnabled); // checked out: no break
            Assert.False(s.Button("Check Out").IsEnabled);

            s.Click("Check In");
            // The status labels end with a time after "@", so they are matched by their start.
            Assert.StartsWith("Checked in @", s.Find<Label>(l => l.Text?.StartsWith("Check") == true).Text);
            Assert.False(s.Button("Check In").IsEnabled);
            s.Click("Break");
            Assert.StartsWith("Took break @", s.Find<Label>(l => l.Text?.StartsWith("Took") == true).Text);

            // Leaving the page and opening it again shows the stored status: after a break, Check
            // In is enabled again.
            StandInPlatform.Invoke(() => s.Current.Navigation.PopAsync());
            s.WaitFor<UtilityPage>();
            s.Tap("OutlookStack");
            s.WaitFor<CheckinPage>();
            // The status is loaded after the page appears, so the test waits for the break label
            // before checking the buttons.
            StandInPlatform.RunUntil(() => s.Find<Label>(l => l.Text?.StartsWith("Took break @") == true) != null);
            Assert.True(s.Button("Check In").IsEnabled);

            s.Click("Check Out");
            Assert.NotNull(s.Find<Label>(l => l.Text?.StartsWith("Checked out @") == true));
            Assert.False(s.Button("Check Out").IsEnabled);
        }

        [Fact]
        public void SupportOpensTheWebAddress()
        {
            using var s = new AppSession();
            s.LogIn("manager", "manager1");
            s.WaitFor<MainPageDetail>();
            s.Tap("SupportStack");
            s.WaitFor<AboutPage>();
            s.Click("Open web site");
            // OpenUriAction does not open a browser: it records the address in
            // StandInPlatform.OpenedUris, and Assert.Single requires exactly one address there.
            Assert.Equal("https://talmedex.example/", Assert.Single(StandInPlatform.OpenedUris).ToString());
        }
    }
}
