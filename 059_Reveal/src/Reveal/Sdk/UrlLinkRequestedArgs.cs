/*
 * Does not derive from EventArgs; it holds a URL, a target string and the visualization, cell and
 * row, all read-only after construction.
 */
using Reveal.Sdk.Data;
using Infragistics;

namespace Reveal.Sdk
{
    public class UrlLinkRequestedArgs
    {
        internal UrlLinkRequestedArgs(string url, string target, RVVisualization visualization, RVDataCell cell, RVDataCell[] row)
        {
            this.Visualization = visualization;
            this.Cell = cell;
            this.Row = row;
            this.Url = url;
            this.Target = target;
        }

        public string Url { get; }
        public string Target { get; }

        public RVVisualization Visualization { get; }
        public RVDataCell Cell { get; }
        public RVDataCell[] Row { get; }
    }
}
