using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Data-bound web component visualization settings.
    /// </summary>
    public class DIYVisualizationSettings : VisualizationSettings, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Gets or sets the title.
        /// </summary>
        public string Title { get; set; }
        /// <summary>
        /// Gets or sets the URL.
        /// </summary>
        public string Url { get; set; }

        /// <summary>
        /// Default constructor
        /// </summary>
        public DIYVisualizationSettings()
        {
        }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public DIYVisualizationSettings(DIYVisualizationSettings other)
            : base(other)
        {
            // The base copy constructor copies the inherited settings. Title and Url are plain
            // strings copied as references.
            Title = other.Title;
            Url = other.Url;
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public DIYVisualizationSettings(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
            : base(json)
        {
            // Both values are read as strings with no check on the Url's form.
            Title = DataLayer.JsonUtility.LoadString(json, "Title");
            Url = DataLayer.JsonUtility.LoadString(json, "Url");
        }


        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone()
        {
            return new DIYVisualizationSettings(this);
        }

        /// <summary>
        /// Serializes the DIYVisualizationSettings to JSON
        /// </summary>
        /// <returns></returns>
        public override System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> settingsJson = new System.Collections.Generic.Dictionary<string, object>();
            // The class name goes under "_type" so the saved dictionary records which settings
            // subclass it came from.
            DataLayer.JsonUtility.SaveObject(settingsJson, "_type", DataLayer.JsonUtility.GetClassTypeName(this));

            // VisualizationType comes from the base class and is written here beside the two
            // values of this class.
            DataLayer.JsonUtility.SaveObject(settingsJson, "VisualizationType", VisualizationType);
            DataLayer.JsonUtility.SaveObject(settingsJson, "Title", Title);
            DataLayer.JsonUtility.SaveObject(settingsJson, "Url", Url);

            return settingsJson;
        }
    }
}
