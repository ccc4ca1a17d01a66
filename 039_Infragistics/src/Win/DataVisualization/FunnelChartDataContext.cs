using System;
using Infragistics.Controls.Charts;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// Contains funnel chart item appearance information.
    /// </summary>
    public class FunnelChartDataContext
    {
        private FunnelDataContext context;

        /// <summary>
        /// Wraps the implementation's funnel context; only this assembly creates it.
        /// </summary>
        internal FunnelChartDataContext(FunnelDataContext context)
        {
            this.context = context;
        }

        /// <summary>
        /// Gets the value of the entire funnel item.
        /// </summary>
        public object Item 
        {
            get
            {
                return this.context.Item;
            }
        }

        /// <summary>
        /// Gets the sequential index of the funnel item and corresponding legend item.
        /// </summary>
        public int Index
        {
            // This index is shared by the funnel item and its legend entry.
            get
            {
                return this.context.Index;
            }
        }
    }
}
