// The platform head's part for the Erp app, as a device's app project would do it: Forms on the
// stand-in platform, and the services the shared code asks the DependencyService for (the
// database file and the toast).
using System;
using System.Collections.Generic;
using System.IO;
using Erp.Persistance;
using Erp.Services;
using SQLite;
using Xamarin.Forms;
using XamarinFormsPlatform;

namespace ErpHost
{
    public static class DevicePlatform
    {
        /// <summary>Starts Forms on the stand-in platform; the app keeps its database in dataFolder.</summary>
        public static void Init(string dataFolder)
        {
            StandInPlatform.Init();
            Directory.CreateDirectory(dataFolder);
            DependencyService.RegisterSingleton<ISQLiteDb>(new SQLiteDb(Path.Combine(dataFolder, "Erp.db3")));
            DependencyService.RegisterSingleton<IMessage>(new Toast());
        }
    }

    /// <summary>The app's SQLite file.</summary>
    public class SQLiteDb : ISQLiteDb
    {
        readonly SQLiteAsyncConnection connection;

        public SQLiteDb(string path)
        {
            connection = new SQLiteAsyncConnection(path);
        }

        public SQLiteAsyncConnection GetConnection() => connection;
    }

    /// <summary>A toast: the device shows the message for a moment; here it is written to the console.</summary>
    public class Toast : IMessage
    {
        /// <summary>The messages shown, oldest first.</summary>
        public static List<string> Shown { get; } = new List<string>();

        public void LongAlert(string message) => Show(message);

        public void ShortAlert(string message) => Show(message);

        static void Show(string message)
        {
            lock (Shown) Shown.Add(message);
            Console.WriteLine("[toast] " + message);
        }
    }
}
