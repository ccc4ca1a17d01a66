using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation
{
    /// <summary>
    /// Holds info for when duplicates are removed.
    /// </summary>
    [Widget]
    [TSIgnore]
    [SwiftWidget]
    internal class DataSeriesAdapterRemovingDuplicatesEventArgs
    {
        /// <summary>
        /// Gets the run context.
        /// </summary>
        public DataSeriesAdapterRunContext RunContext { get; internal set; }

        /// <summary>
        /// Gets the data source path.
        /// </summary>
        public string DataSourcePath { get; internal set; }

        /// <summary>
        /// Gets the duplicate path.
        /// </summary>
        public string DuplicatePath { get; internal set; }

        /// <summary>
        /// Gets the matching series.
        /// </summary>
        public DataSeries[] MatchingSeries { get; internal set; }

        /// <summary>
        /// Gets or sets whether the event is handled.
        /// </summary>
        public bool Handled { get; set; }
    }

    /// <summary>
    /// Represents the event arguments for data series adapter run events.
    /// </summary>
    [Widget]
    [TSIgnore]
    [SwiftWidget]
    internal class DataSeriesAdapterRunEventArgs
    {
        /// <summary>
        /// Gets the context.
        /// </summary>
        public DataSeriesAdapterRunContext RunContext { get; internal set; }

        /// <summary>
        /// Gets or sets whether the event is handled.
        /// </summary>
        public bool Handled { get; set; }
    }
}
