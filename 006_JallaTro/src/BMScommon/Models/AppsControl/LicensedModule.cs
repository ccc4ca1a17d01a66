namespace BMScommon.Models.AppsControl
{
    /// <summary>
    /// A module licensed within an application, kept as data in the application's settings file.
    /// No code reads its members yet, so it declares none.
    /// </summary>
    public class LicensedModule
    {
    }
}
