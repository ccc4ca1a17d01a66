/*
 * Event data for a click on a visualization, holding the visualization, the cell and the row array
 * exactly as passed, all read-only.
 */
using Reveal.Sdk.Data;
using System;

namespace Reveal.Sdk
{
    public class VisualizationClickedEventArgs : EventArgs
    {
        internal VisualizationClickedEventArgs(RVVisualization visualization, RVDataCell cell, RVDataCell[] row)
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
