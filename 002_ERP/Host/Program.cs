// Host example: does what the app's Android/iOS head would do, on the stand-in Xamarin.Forms platform.
// Usage: dotnet run --project 002_ERP/Host -- [server address, default http://127.0.0.1:5080/Restapi/] [--seconds N]
using System;
using System.Linq;
using System.Threading;
using ERP.API;
using Xamarin.Forms;
using XamarinFormsPlatform;

if (args.Length > 0 && !args[0].StartsWith("--")) BaseAPI.ServerAddress = args[0];
var seconds = args.SkipWhile(a => a != "--seconds").Skip(1).Select(int.Parse).FirstOrDefault();

StandInPlatform.Init();
var app = new ERP.App();
StandInPlatform.Start(app);
Console.WriteLine($"ERP app started against {BaseAPI.ServerAddress}; Ctrl+C ends it.");

// The window: report the page on top, alerts (answered with their first button) and opened web addresses.
Page shown = null;
int uris = 0;
Device.StartTimer(TimeSpan.FromMilliseconds(100), () =>
{
    if (StandInPlatform.CurrentPage != shown)
        Console.WriteLine($"page: {(shown = StandInPlatform.CurrentPage)?.GetType().Name} \"{shown?.Title}\"");
    if (StandInPlatform.PendingAlert is StandInAlert alert)
    {
        Console.WriteLine($"alert: {alert} [{alert.Accept ?? alert.Cancel}]");
        alert.Answer(true);
    }
    for (; uris < StandInPlatform.OpenedUris.Count; uris++)
        Console.WriteLine($"open in browser: {StandInPlatform.OpenedUris[uris]}");
    return true;
});

using var stop = seconds > 0 ? new CancellationTokenSource(TimeSpan.FromSeconds(seconds)) : new CancellationTokenSource();
Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Cancel(); };
StandInPlatform.Run(stop.Token);
