// Device stand-in for the parts of Xamarin.Essentials the Erp app calls (Connectivity,
// Permissions, Launcher). The served package throws off a device; this one keeps the device's
// state in memory. A host or test sets the network state with Connectivity.SetNetworkAccess,
// and the user's answer to a permission request with Permissions.RequestAnswer.
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Xamarin.Essentials
{
    public enum NetworkAccess { Unknown, None, Local, ConstrainedInternet, Internet }

    public enum ConnectionProfile { Unknown, Bluetooth, Cellular, Ethernet, WiFi }

    public class ConnectivityChangedEventArgs : EventArgs
    {
        public ConnectivityChangedEventArgs(NetworkAccess access, IEnumerable<ConnectionProfile> profiles)
        {
            NetworkAccess = access;
            ConnectionProfiles = profiles;
        }

        public NetworkAccess NetworkAccess { get; }
        public IEnumerable<ConnectionProfile> ConnectionProfiles { get; }
    }

    public static class Connectivity
    {
        static NetworkAccess access = NetworkAccess.Internet;

        public static NetworkAccess NetworkAccess => access;

        public static IEnumerable<ConnectionProfile> ConnectionProfiles =>
            access == NetworkAccess.None ? new ConnectionProfile[0] : new[] { ConnectionProfile.Ethernet };

        public static event EventHandler<ConnectivityChangedEventArgs> ConnectivityChanged;

        /// <summary>The device's network goes up or down; listeners hear of it as on a device.</summary>
        public static void SetNetworkAccess(NetworkAccess value)
        {
            if (access == value)
                return;
            access = value;
            ConnectivityChanged?.Invoke(null, new ConnectivityChangedEventArgs(access, ConnectionProfiles));
        }
    }

    public enum PermissionStatus { Unknown, Denied, Disabled, Granted, Restricted }

    public static class Permissions
    {
        public abstract class BasePermission { }
        public class Camera : BasePermission { }
        public class StorageWrite : BasePermission { }

        static readonly Dictionary<Type, PermissionStatus> statuses = new Dictionary<Type, PermissionStatus>();

        /// <summary>What the user answers when the app asks for a permission.</summary>
        public static PermissionStatus RequestAnswer { get; set; } = PermissionStatus.Granted;

        public static Task<PermissionStatus> CheckStatusAsync<TPermission>() where TPermission : BasePermission, new()
        {
            lock (statuses)
                return Task.FromResult(statuses.TryGetValue(typeof(TPermission), out var s) ? s : PermissionStatus.Unknown);
        }

        public static Task<PermissionStatus> RequestAsync<TPermission>() where TPermission : BasePermission, new()
        {
            lock (statuses)
                statuses[typeof(TPermission)] = RequestAnswer;
            return Task.FromResult(RequestAnswer);
        }
    }

    public static class Launcher
    {
        /// <summary>The addresses handed to the device to open, newest last.</summary>
        public static List<Uri> Opened { get; } = new List<Uri>();

        public static Task<bool> TryOpenAsync(Uri uri)
        {
            lock (Opened)
                Opened.Add(uri);
            return Task.FromResult(true);
        }
    }
}
