// Stand-in for the Device.PlatformServices that a Xamarin.Forms platform head provides (see StandInPlatform).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Http;
using System.Reflection;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Xamarin.Forms;
using Xamarin.Forms.Internals;

namespace XamarinFormsPlatform
{
    class StandInPlatformServices : IPlatformServices
    {
        public StandInPlatformServices(string runtimePlatform) { RuntimePlatform = runtimePlatform; }

        public bool IsInvokeRequired => !StandInPlatform.IsMainThread;
        /// <summary>
        /// The theme is always Light here; a real platform head reports the device's theme.
        /// </summary>
        public OSAppTheme RequestedTheme => OSAppTheme.Light;
        public string RuntimePlatform { get; }

        public void BeginInvokeOnMainThread(Action action) => StandInPlatform.Post(action);
        public void StartTimer(TimeSpan interval, Func<bool> callback) => StandInPlatform.AddTimer(interval, callback);
        public Ticker CreateTicker() => new StandInTicker();
        public Assembly[] GetAssemblies() => AppDomain.CurrentDomain.GetAssemblies();

        public string GetHash(string input) => GetMD5Hash(input);
        public string GetMD5Hash(string input)
        {
            using (var md5 = MD5.Create())
            {
                var sb = new StringBuilder();
                foreach (var b in md5.ComputeHash(Encoding.UTF8.GetBytes(input))) sb.Append(b.ToString("x2"));
                return sb.ToString();
            }
        }

        public double GetNamedSize(NamedSize size, Type targetElementType, bool useOldSizes)
        {
            switch (size)
            {
                case NamedSize.Micro: return 10;
                case NamedSize.Small: case NamedSize.Caption: return 12;
                case NamedSize.Medium: return 16;
                case NamedSize.Large: return 20;
                case NamedSize.Subtitle: return 18;
                case NamedSize.Title: return 22;
                case NamedSize.Header: return 24;
                default: return 14;
            }
        }

        public Color GetNamedColor(string name) => Color.Default;

        public async Task<Stream> GetStreamAsync(Uri uri, CancellationToken cancellationToken)
        {
            using (var client = new HttpClient())
            {
                var response = await client.GetAsync(uri, cancellationToken).ConfigureAwait(false);
                return await response.Content.ReadAsStreamAsync().ConfigureAwait(false);
            }
        }

        /// <summary>
        /// This stub always throws, where the real platform heads return an isolated storage file.
        /// </summary>
        public IIsolatedStorageFile GetUserStoreForApplication() => throw new NotSupportedException("The stand-in platform has no isolated storage.");

        // No browser here: the address is recorded so that the host prints it and tests can see it.
        public void OpenUriAction(Uri uri) => StandInPlatform.OpenedUris.Add(uri);

        public void QuitApplication() => StandInPlatform.QuitRequested = true;

        // No native controls to measure: a text view asks for a line of its text, others for nothing.
        public SizeRequest GetNativeSize(VisualElement view, double widthConstraint, double heightConstraint)
        {
            var text = (view as Label)?.Text ?? (view as Button)?.Text ?? (view as Entry)?.Text ?? "";
            return new SizeRequest(new Size(Math.Min(widthConstraint, text.Length * 8), text.Length > 0 || view is InputView ? 20 : 0));
        }
    }

    // Drives animations from the main loop, a frame each 16 ms.
    class StandInTicker : Ticker
    {
        bool enabled;
        protected override void EnableTimer()
        {
            if (enabled) return;
            enabled = true;
            StandInPlatform.AddTimer(TimeSpan.FromMilliseconds(16), () => { if (enabled) SendSignals(); return enabled; });
        }
        protected override void DisableTimer() => enabled = false;
    }

    class StandInDeviceInfo : DeviceInfo
    {
        /// <summary>
        /// The screen is fixed at 1080 by 1920 pixels with a scale of 3, instead of being read from
        /// a device.
        /// </summary>
        public override Size PixelScreenSize => new Size(1080, 1920);
        public override Size ScaledScreenSize => new Size(360, 640);
        public override double ScalingFactor => 3;
    }

    class StandInSystemResources : ISystemResourcesProvider
    {
        /// <summary>
        /// The dictionary is empty here, so the system styles that real platform heads supply, such
        /// as Device.Styles.TitleStyle, are missing.
        /// </summary>
        public IResourceDictionary GetSystemResources() => new ResourceDictionary();
    }

    // Application.Properties, kept in memory for the life of the process.
    class StandInDeserializer : IDeserializer
    {
        public Task<IDictionary<string, object>> DeserializePropertiesAsync()
        {
            lock (StandInPlatform.StoredProperties)
                return Task.FromResult<IDictionary<string, object>>(new Dictionary<string, object>(StandInPlatform.StoredProperties));
        }

        public Task SerializePropertiesAsync(IDictionary<string, object> properties)
        {
            lock (StandInPlatform.StoredProperties)
            {
                StandInPlatform.StoredProperties.Clear();
                foreach (var p in properties) StandInPlatform.StoredProperties[p.Key] = p.Value;
            }
            return Task.CompletedTask;
        }
    }
}
