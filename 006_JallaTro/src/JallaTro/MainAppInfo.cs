namespace BMScommon
{
    public class MainAppInfo
    {
        public string AppName { get; set; }

        public string AppVersion { get; set; }

        public VisualInfoAllApps VisualInfoAllApps { get; set; }
    }
}
