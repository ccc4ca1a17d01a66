/*
 * Click event data for a tooltip item, carrying the visualization, the clicked cell and the row
 * array exactly as given to the internal constructor.
 */
using Reveal.Sdk.Data;

namespace Reveal.Sdk
{
    public class TooltipItemClickEventArgs : System.EventArgs
    {
        internal TooltipItemClickEventArgs(RVVisualization visualization, RVDataCell cell, RVDataCell[] row)
        {
            this.Visualization = visualization;
            this.Cell = cell;
            this.Row = row;
        }

        public RVVisualization Visualization { get; }
        public RVDataCell Cell { get; }
        public RVDataCell[] Row { get; }
    }
}
