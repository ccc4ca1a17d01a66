namespace BMScommon.Models.AppsControl
{
    /// <summary>
    /// One release note of an application, as the apps web service returns it (JSON) and the
    /// release-notes grid shows it.
    /// </summary>
    public class AppReleaseNote
    {
        public int Id { get; set; }
        public string AppName { get; set; }
        public string Version { get; set; }
        public string ChangesSummary { get; set; }
    }
}
