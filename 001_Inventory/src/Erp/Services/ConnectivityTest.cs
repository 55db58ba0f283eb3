/*
 * Watches device network changes through the Xamarin.Essentials Connectivity event, which
 * StartListening attaches and StopListening detaches. Each change runs the handler, which reads
 * the new access level and connection profiles.
 */
using Xamarin.Essentials;

namespace Erp.Services
{
    public class ConnectivityTest
    {

        public ConnectivityTest()
        {

        }

        public void StartListening()
        {
            Connectivity.ConnectivityChanged += Connectivity_ConnectivityChanged;
        }

        public void StopListening()
        {
            // Call after StartListening so the static event no longer holds this instance's
            // handler.
            Connectivity.ConnectivityChanged -= Connectivity_ConnectivityChanged;
        }

        void Connectivity_ConnectivityChanged(object sender, ConnectivityChangedEventArgs e)
        {
            var access = e.NetworkAccess;
            var profiles = e.ConnectionProfiles;
        }
    }
}
