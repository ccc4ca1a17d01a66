/*
 * Tooltip event data with the visualization, cell and row, plus CustomItems; deriving from
 * CancelEventArgs gives it a Cancel flag.
 */
using Reveal.Sdk.Data;
using System.Collections.Generic;
using System.ComponentModel;

namespace Reveal.Sdk
{
    public class TooltipShowingEventArgs : CancelEventArgs
    {
        internal TooltipShowingEventArgs(RVVisualization visualization, RVDataCell cell, RVDataCell[] row)
        {
            this.Visualization = visualization;
            this.Cell = cell;
            this.Row = row;
            // Starts empty rather than null, so handlers can add items directly, while the private
            // setter stops them from replacing the list.
            CustomItems = new List<RVTooltipItem>();
        }

        public RVVisualization Visualization { get; }
        public RVDataCell Cell { get; }
        public RVDataCell[] Row { get; }

        public List<RVTooltipItem> CustomItems { get; private set; }
    }
}
