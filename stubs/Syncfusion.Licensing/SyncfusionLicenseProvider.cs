// Stand-in for the Syncfusion.Licensing assembly (the vendor's licence registration).
// It grants nothing: the key is neither checked nor stored, and no licence is recorded.
namespace Syncfusion.Licensing
{
    public static class SyncfusionLicenseProvider
    {
        public static void RegisterLicense(string licenseKey)
        {
        }
    }
}
