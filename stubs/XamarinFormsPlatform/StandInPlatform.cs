// Stand-in for a Xamarin.Forms platform (the Android/iOS heads and their renderers, which are not here).
// It lets the shared Xamarin.Forms code run in a plain .NET process: a main loop on the thread that calls Init,
// Device.PlatformServices, system resources, Application.Properties storage, and a window that shows no pixels
// but sends Appearing/Disappearing to the page on top and records alerts, action sheets and opened web addresses.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Xamarin.Forms;
using Xamarin.Forms.Internals;

namespace XamarinFormsPlatform
{
    /// <summary>An alert that a page showed; a test or the host answers it.</summary>
    public class StandInAlert
    {
        internal StandInAlert(Page page, AlertArguments args) { Page = page; Args = args; }
        internal AlertArguments Args { get; }
        public Page Page { get; }
        public string Title => Args.Title;
        public string Message => Args.Message;
        public string Accept => Args.Accept;
        public string Cancel => Args.Cancel;
        public bool IsAnswered => Args.Result.Task.IsCompleted;
        /// <summary>true presses Accept, false presses Cancel (the only button of a one-button alert).</summary>
        public void Answer(bool accept) => Args.SetResult(accept);
        public override string ToString() => $"[{Title}] {Message}";
    }

    /// <summary>An action sheet that a page showed; answer it with one of its buttons (or Cancel).</summary>
    public class StandInActionSheet
    {
        internal StandInActionSheet(ActionSheetArguments args) { Args = args; }
        internal ActionSheetArguments Args { get; }
        public string Title => Args.Title;
        public IEnumerable<string> Buttons => Args.Buttons;
        public bool IsAnswered => Args.Result.Task.IsCompleted;
        public void Answer(string button) => Args.SetResult(button);
    }

    public static class StandInPlatform
    {
        static readonly object gate = new object();
        static readonly Queue<Action> queue = new Queue<Action>();
        static readonly List<(DateTime due, TimeSpan interval, Func<bool> callback)> timers = new List<(DateTime, TimeSpan, Func<bool>)>();
        static readonly AutoResetEvent wake = new AutoResetEvent(false);
        static MainLoopContext context;
        static int pendingOperations;
        static readonly List<Page> shownChain = new List<Page>();

        public static Thread MainThread { get; private set; }
        public static List<StandInAlert> Alerts { get; } = new List<StandInAlert>();
        public static List<StandInActionSheet> ActionSheets { get; } = new List<StandInActionSheet>();
        /// <summary>Web addresses that Device.OpenUri / Launcher asked the platform to open.</summary>
        public static List<Uri> OpenedUris { get; } = new List<Uri>();
        /// <summary>What SavePropertiesAsync stored (Application.Properties); kept for the life of the process.</summary>
        public static Dictionary<string, object> StoredProperties { get; } = new Dictionary<string, object>();
        public static bool QuitRequested { get; internal set; }

        /// <summary>Like Forms.Init on a device: the calling thread becomes the main thread. Call again to start afresh.</summary>
        public static void Init(string runtimePlatform = Device.Android)
        {
            lock (gate) { queue.Clear(); timers.Clear(); }
            Alerts.Clear(); ActionSheets.Clear(); OpenedUris.Clear(); shownChain.Clear();
            QuitRequested = false;
            pendingOperations = 0;
            MainThread = Thread.CurrentThread;
            context = new MainLoopContext();
            SynchronizationContext.SetSynchronizationContext(context);
            Device.PlatformServices = new StandInPlatformServices(runtimePlatform);
            Device.Info = new StandInDeviceInfo();
            DependencyService.Register<ISystemResourcesProvider, StandInSystemResources>();
            DependencyService.Register<IDeserializer, StandInDeserializer>();
            MessagingCenter.Unsubscribe<Page, AlertArguments>(typeof(StandInPlatform), Page.AlertSignalName);
            MessagingCenter.Unsubscribe<Page, ActionSheetArguments>(typeof(StandInPlatform), Page.ActionSheetSignalName);
            MessagingCenter.Subscribe<Page, AlertArguments>(typeof(StandInPlatform), Page.AlertSignalName, (p, a) => Alerts.Add(new StandInAlert(p, a)));
            MessagingCenter.Subscribe<Page, ActionSheetArguments>(typeof(StandInPlatform), Page.ActionSheetSignalName, (p, a) => ActionSheets.Add(new StandInActionSheet(a)));
        }

        /// <summary>Starts an app as a device would: OnStart, then its main page is shown.</summary>
        public static void Start(Application app)
        {
            app.SendStart();
            RunUntilIdle();
        }

        /// <summary>The page on top of the window: the main page, its modal stack, and the current page of each container.</summary>
        public static Page CurrentPage => Chain().LastOrDefault();

        /// <summary>The alert shown last that nobody answered yet, or null.</summary>
        public static StandInAlert PendingAlert => Alerts.LastOrDefault(a => !a.IsAnswered);

        internal static void Post(Action action)
        {
            lock (gate) queue.Enqueue(action);
            wake.Set();
        }

        internal static void AddTimer(TimeSpan interval, Func<bool> callback)
        {
            lock (gate) timers.Add((DateTime.UtcNow + interval, interval, callback));
            wake.Set();
        }

        internal static bool IsMainThread => Thread.CurrentThread == MainThread;

        /// <summary>Runs queued work and due timers until nothing is queued; then shows the page on top.</summary>
        public static void Drain()
        {
            var previous = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(context);
            try
            {
                while (true)
                {
                    Action next = null;
                    lock (gate)
                    {
                        if (queue.Count > 0) next = queue.Dequeue();
                        else
                        {
                            var now = DateTime.UtcNow;
                            int i = timers.FindIndex(t => t.due <= now);
                            if (i >= 0)
                            {
                                var t = timers[i];
                                timers.RemoveAt(i);
                                next = () => { if (t.callback()) AddTimer(t.interval, t.callback); };
                            }
                        }
                    }
                    if (next == null) break;
                    next();
                }
                ShowTopPage();
            }
            finally { SynchronizationContext.SetSynchronizationContext(previous); }
        }

        /// <summary>Runs the main loop until the condition holds; throws TimeoutException after the timeout (10 s by default).</summary>
        public static void RunUntil(Func<bool> condition, TimeSpan? timeout = null)
        {
            var end = DateTime.UtcNow + (timeout ?? TimeSpan.FromSeconds(10));
            while (true)
            {
                Drain();
                if (condition()) return;
                if (DateTime.UtcNow > end) throw new TimeoutException("The stand-in platform's main loop timed out waiting for a condition.");
                wake.WaitOne(TimeSpan.FromMilliseconds(10));
            }
        }

        /// <summary>Runs the main loop until no work is queued and no async void handler is running
        /// (or the running ones wait for an unanswered alert). Repeating timers don't count.</summary>
        public static void RunUntilIdle(TimeSpan? timeout = null) =>
            RunUntil(() => QueueEmpty && (Volatile.Read(ref pendingOperations) == 0 || PendingAlert != null || ActionSheets.Any(s => !s.IsAnswered)), timeout);

        static bool QueueEmpty { get { lock (gate) return queue.Count == 0; } }

        /// <summary>Runs the main loop until QuitApplication is called or the token is cancelled (what a host does).</summary>
        public static void Run(CancellationToken token = default)
        {
            while (!QuitRequested && !token.IsCancellationRequested)
            {
                Drain();
                wake.WaitOne(TimeSpan.FromMilliseconds(20));
            }
        }

        /// <summary>Runs an action on the main loop and waits until it and what it started are done.</summary>
        public static void Invoke(Action action, TimeSpan? timeout = null)
        {
            Post(action);
            RunUntilIdle(timeout);
        }

        static IEnumerable<Page> Chain()
        {
            Page page = Application.Current?.MainPage;
            if (page == null) yield break;
            var modal = page.Navigation.ModalStack;
            if (modal.Count > 0) page = modal[modal.Count - 1];
            while (page != null)
            {
                yield return page;
                if (page is FlyoutPage flyout) page = flyout.IsPresented ? flyout.Flyout : flyout.Detail;
                else if (page is IPageContainer<Page> container) page = container.CurrentPage;
                else page = null;
            }
        }

        // What a renderer does when a page comes on screen or leaves it.
        static void ShowTopPage()
        {
            var chain = Chain().ToList();
            if (chain.SequenceEqual(shownChain)) return;
            foreach (var gone in shownChain.Where(p => !chain.Contains(p)).Reverse().ToList())
                gone.SendDisappearing();
            shownChain.Clear();
            shownChain.AddRange(chain);
            foreach (var page in chain)
            {
                page.IsPlatformEnabled = true;
                page.SendAppearing();
            }
        }

        // Continuations of awaits on the main thread come back to the main loop, as on a device.
        class MainLoopContext : SynchronizationContext
        {
            public override void Post(SendOrPostCallback d, object state) => StandInPlatform.Post(() => d(state));
            public override void Send(SendOrPostCallback d, object state)
            {
                if (IsMainThread) { d(state); return; }
                using (var done = new ManualResetEventSlim())
                {
                    StandInPlatform.Post(() => { try { d(state); } finally { done.Set(); } });
                    done.Wait();
                }
            }
            public override void OperationStarted() => Interlocked.Increment(ref pendingOperations);
            public override void OperationCompleted() => Interlocked.Decrement(ref pendingOperations);
            public override SynchronizationContext CreateCopy() => this;
        }
    }
}
