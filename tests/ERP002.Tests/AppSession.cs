using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using CrmRestServer;
using ERP.API;
using Microsoft.AspNetCore.Builder;
using Xamarin.Forms;
using Xamarin.Forms.Internals;
using XamarinFormsPlatform;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ERP002.Tests
{
    /// <summary>
    /// The app started from its own App on the stand-in platform, against the stand-in server on a free port
    /// with a fresh copy of the server's seed data.
    /// </summary>
    public sealed class AppSession : IDisposable
    {
        readonly string dataFile = Path.Combine(Path.GetTempPath(), $"erp002-{Guid.NewGuid():N}.json");
        readonly WebApplication server;

        public AppSession()
        {
            System.Threading.SynchronizationContext.SetSynchronizationContext(null); // the server's awaits must not wait for the app's main loop
            server = CrmServer.Create(new[] { "--urls", "http://127.0.0.1:0", "--data", dataFile });
            server.StartAsync().GetAwaiter().GetResult();
            BaseAPI.ServerAddress = server.Urls.First() + "/Restapi/";
            Application.Current = null;
            StandInPlatform.StoredProperties.Clear();
            StandInPlatform.Init();
            StandInPlatform.Start(new ERP.App());
        }

        public Page Current => StandInPlatform.CurrentPage;

        public T Named<T>(string name) where T : Element => Current.FindByName<T>(name);

        /// <summary>The first element of type T on the page on top that matches.</summary>
        public T Find<T>(Func<T, bool> match = null) where T : Element => Find(Current, match);

        static T Find<T>(Element root, Func<T, bool> match) where T : Element
        {
            if (root is T t && (match == null || match(t))) return t;
            foreach (var child in ((IElementController)root).LogicalChildren)
                if (Find(child, match) is T found) return found;
            return null;
        }

        public Button Button(string text) => Find<Button>(b => b.Text == text);

        /// <summary>Presses a button as a user would: only an enabled one.</summary>
        public void Click(string buttonText)
        {
            var button = Button(buttonText);
            Assert.True(button.IsEnabled, buttonText + " is disabled");
            StandInPlatform.Invoke(() => button.SendClicked());
        }

        public void Tap(View view) => StandInPlatform.Invoke(() => view.GestureRecognizers.OfType<TapGestureRecognizer>().First().SendTapped(view));

        public void Tap(string tileName) => Tap(Named<View>(tileName));

        /// <summary>Types into the entry or search bar that shows this placeholder.</summary>
        public void Fill(string placeholder, string text)
        {
            var field = Find<InputView>(v => (v as Entry)?.Placeholder == placeholder || (v as SearchBar)?.Placeholder == placeholder);
            field.Text = text;
        }

        /// <summary>True when the named view and all that hold it are visible.</summary>
        public bool Shown(string name)
        {
            for (Element e = Named<View>(name); e is VisualElement v; e = e.Parent)
                if (!v.IsVisible) return false;
            return true;
        }

        /// <summary>Waits for an alert, checks its message and answers it.</summary>
        public StandInAlert Alert()
        {
            StandInPlatform.RunUntil(() => StandInPlatform.PendingAlert != null);
            var alert = StandInPlatform.PendingAlert;
            StandInPlatform.Invoke(() => alert.Answer(false));
            return alert;
        }

        public T WaitFor<T>() where T : Page
        {
            StandInPlatform.RunUntil(() => Current is T);
            StandInPlatform.RunUntilIdle();
            return (T)Current;
        }

        /// <summary>Logs in from the login page the app starts on.</summary>
        public void LogIn(string user, string password)
        {
            Fill("User Name", user);
            Fill("Password", password);
            Click("Login");
        }

        public static List<T> Items<T>(ListView list) => ((System.Collections.IEnumerable)list.ItemsSource).Cast<T>().ToList();

        public void Dispose()
        {
            System.Threading.SynchronizationContext.SetSynchronizationContext(null);
            server.StopAsync().GetAwaiter().GetResult();
            ((IDisposable)server).Dispose();
            File.Delete(dataFile);
        }
    }
}
