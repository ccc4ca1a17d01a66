using System;

namespace Infragistics

{
    /// <summary>
    /// Configuration object for Chart Type visualization.
    /// </summary>
    public class RPChartTypeConfiguration
    {
        /// <summary>
        /// Visualization type.
        /// </summary>
        public VisualizationType VizType { get; set; }
        /// <summary>
        /// Icon for the visualization.
        /// </summary>
        public PathIcon Icon { get; set; }
        /// <summary>
        /// Visualization title.
        /// </summary>
        public String Title { get; set; }
        /// <summary>
        /// Is it a custom JS visualization.
        /// </summary>
        public Boolean IsCustomViz => CustomUrl != null && CustomUrl != "";
        /// <summary>
        /// Url for the custom JS visualization.
        /// </summary>
        public String CustomUrl { get; set; }
        /// <summary>
        /// Visualization group.
        /// </summary>
        public CPList Groups { get; set; }
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="vizType">Visualization type.</param>
        public RPChartTypeConfiguration(VisualizationType vizType)
        {
            VizType = vizType;
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="vizType">Visualization type.</param>
        /// <param name="icon">Visualization icon.</param>
        /// <param name="title">Visualization title.</param>
        /// <param name="vizUrl">Visualization url.</param>
        /// <param name="groups">Visualization groups.</param>
        public RPChartTypeConfiguration(VisualizationType vizType, PathIcon icon, String title, String vizUrl, CPList groups)
        {
            VizType = vizType;
            Icon = icon;
            Title = title;
            Groups = groups;
            // An empty URL is stored as null, so IsCustomViz gives the same answer for "" and
            // null.
            CustomUrl = vizUrl == "" ? null : vizUrl;
        }
    }
}
