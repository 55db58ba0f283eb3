// Host example: starts the Erp app on the stand-in platform and runs its main loop until Ctrl+C.
// The company server is the setting ERP_COMPANY_SERVER_URL (default http://127.0.0.1:5080/api/,
// where stubs/ErpApiServer listens). It prints each page that comes on top and each alert,
// which it answers with its first button as a user would.
using System;
using System.IO;
using System.Threading;
using ErpHost;
using Xamarin.Forms;
using XamarinFormsPlatform;

var dataFolder = args.Length > 0 ? args[0] : Path.Combine(Path.GetTempPath(), "ErpHost");
DevicePlatform.Init(dataFolder);
var app = new Erp.App();
StandInPlatform.Start(app);

using var stop = new CancellationTokenSource();
Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Cancel(); };
Page shown = null;
while (!stop.IsCancellationRequested && !StandInPlatform.QuitRequested)
{
    StandInPlatform.Drain();
    var page = StandInPlatform.CurrentPage;
    if (page != shown)
    {
        shown = page;
        Console.WriteLine($"[page] {page?.GetType().Name} {page?.Title}");
    }
    var alert = StandInPlatform.PendingAlert;
    if (alert != null)
    {
        Console.WriteLine($"[alert] {alert}");
        alert.Answer(true);
    }
    Thread.Sleep(50);
}
