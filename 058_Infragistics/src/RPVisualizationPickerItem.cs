/*
 * Holds one visualization picker entry: its type, group, availability, display text and optional
 * chart configuration. Applying a configuration can override the title and group, and it marks the
 * entry custom when a custom URL is present.
 */
namespace Infragistics
{
    public class RPVisualizationPickerItem
    {
        // Members
        public VisualizationType VizType;
        public string GroupName;
        public bool IsImplemented;
        public bool IsCustom;
        public string Text;
        public RPChartTypeConfiguration Configuration;

        // Constructors
        public RPVisualizationPickerItem(RPVisualizationPickerItem other)
        {
            this.VizType = other.VizType;
            this.GroupName = other.GroupName;
            this.IsImplemented = other.IsImplemented;
            this.Text = other.Text;
            this.IsCustom = other.IsCustom;
            this.Configuration = other.Configuration;
        }

        /// <summary>
        /// Items created without an availability flag count as implemented.
        /// </summary>
        public RPVisualizationPickerItem(VisualizationType type, string group) : this(type, group, true) { }
        public RPVisualizationPickerItem(VisualizationType type, string group, bool isAvailable)
        {
            this.VizType = type;
            this.GroupName = group;
            this.IsImplemented = isAvailable;
        }

        public void ApplyConfiguration(RPChartTypeConfiguration config)
        {
            this.Configuration = config;
            if (config != null)
            {
                if (config.Title != null)
                {
                    this.Text = config.Title;
                }
                // The group is overridden only when the configuration lists exactly one group;
                // none or several keep the original group.
                if (config.Groups != null && config.Groups.Count == 1)
                {
                    this.GroupName = (string)config.Groups[0];
                }
                // A null or empty CustomUrl means the item is not custom. A null config leaves
                // Text and IsCustom untouched but still sets Configuration to null.
                this.IsCustom = config.CustomUrl != null && config.CustomUrl != "";
            }
        }
    }
}
