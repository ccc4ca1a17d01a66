// Stand-in for Syncfusion.Licensing.SyncfusionLicenseProvider: a third-party licence registration
// call; it accepts the key and changes nothing.
namespace Syncfusion.Licensing
{
    public static class SyncfusionLicenseProvider
    {
        public static void RegisterLicense(string licenseKey) { }
    }
}
