using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using ErpApiServer;
using ErpHost;
using Xamarin.Forms;
using XamarinFormsPlatform;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace Erp.Tests
{
    /// <summary>
    /// The app started from App on the host's stand-in platform, against the API stand-in on a
    /// free port of 127.0.0.1 with its own copy of the seed data.
    /// </summary>
    public sealed class AppSession : IDisposable
    {
        readonly string folder = Path.Combine(Path.GetTempPath(), "erp-tests-" + Guid.NewGuid().ToString("N"));

        public AppSession()
        {
            Directory.CreateDirectory(folder);
            Server = new ApiServer(Path.Combine(folder, "api-data.json"));
            Server.StartAsync(0).GetAwaiter().GetResult();
            Environment.SetEnvironmentVariable("ERP_COMPANY_SERVER_URL", Server.Address + "/api/");
            Xamarin.Essentials.Connectivity.SetNetworkAccess(Xamarin.Essentials.NetworkAccess.Internet);
            StandInPlatform.StoredProperties.Clear();
            // A fresh process on a device: no subscriber of an earlier session hears this one's messages.
            typeof(MessagingCenter).GetMethod("ClearSubscribers", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static).Invoke(null, null);
            DevicePlatform.Init(Path.Combine(folder, "device"));
            App = new App();
            StandInPlatform.Start(App);
        }

        public ApiServer Server { get; }
        public App App { get; }
        public Page Page => StandInPlatform.CurrentPage;

        /// <summary>Clicks the button once it can be clicked (bindings from background work may still be settling).</summary>
        public void Click(Button button)
        {
            Until(() => button.IsEnabled && button.IsVisible, 10);
            StandInPlatform.Invoke(() => button.SendClicked());
        }

        public void Until(Func<bool> condition, int seconds = 30)
        {
            try
            {
                StandInPlatform.RunUntil(condition, TimeSpan.FromSeconds(seconds));
            }
            catch (TimeoutException)
            {
                throw new TimeoutException($"Timed out on {Page?.GetType().Name} (main page {App.MainPage?.GetType().Name}); alerts: {string.Join(" | ", StandInPlatform.Alerts)}");
            }
        }

        /// <summary>Every element under the given one (views, cells' contents, templates' rows).</summary>
        public static IEnumerable<Element> All(Element root)
        {
            foreach (var child in ((IElementController)root).LogicalChildren)
            {
                yield return child;
                foreach (var d in All(child))
                    yield return d;
            }
        }

        public static T Find<T>(Element root, Func<T, bool> match = null) where T : Element =>
            All(root).OfType<T>().First(e => match == null || match(e));

        public static Button ButtonOf(Element root, string text) => Find<Button>(root, b => b.Text == text);

        /// <summary>Activates with the company code, logs in and continues from the loading page to Home.</summary>
        public Erp.Views.MainPage SignIn()
        {
            var welcome = Page;
            Find<Entry>(welcome).Text = "1234";
            Click(ButtonOf(welcome, "Activar"));
            Until(() => Page is Erp.Views.LoginPage);
            var entries = All(Page).OfType<Entry>().ToList();
            entries[0].Text = "tecnico";
            entries[1].Text = "secreto";
            Click(ButtonOf(Page, "Entrar"));
            Until(() => Page is Erp.Views.LoadingPage);
            var loading = (Erp.ViewModels.LoadingViewModel)Page.BindingContext;
            Until(() => loading.ShowSuccessMessage && loading.IsNotBusy);
            Click(ButtonOf(Page, "Continuar"));
            Until(() => Page is Erp.Views.HomePage);
            return (Erp.Views.MainPage)App.MainPage;
        }

        /// <summary>Runs an element's tap gesture (a list row, a suggestion, a radio button).</summary>
        public void Tap(View view) => StandInPlatform.Invoke(() =>
        {
            var tap = view.GestureRecognizers.OfType<TapGestureRecognizer>().First();
            tap.Command.Execute(tap.CommandParameter);
        });

        /// <summary>The row of a list showing the given item.</summary>
        public static View RowOf(Syncfusion.ListView.XForms.SfListView list, object item)
        {
            View row = null;
            StandInPlatform.RunUntil(() => (row = All(list).OfType<View>().FirstOrDefault(v => v.BindingContext == item && v.GestureRecognizers.Count > 0)) != null);
            return row;
        }

        /// <summary>What the local database holds.</summary>
        public SQLite.SQLiteAsyncConnection Db => DependencyService.Get<Erp.Persistance.ISQLiteDb>().GetConnection();

        /// <summary>The rows of a table of the API stand-in.</summary>
        public List<System.Text.Json.Nodes.JsonObject> Rows(string table) => Server.Table(table).Select(r => r.AsObject()).ToList();

        public void Dispose()
        {
            System.Threading.Tasks.Task.Run(() => Server.StopAsync()).Wait();
            try { Directory.Delete(folder, true); } catch (IOException) { }
        }
    }
}
