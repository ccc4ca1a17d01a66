/*
 * Connects an UltraFunnelChart to a bound-list manager through IBoundListOwner. The chart itself
 * serves as the owning control, its design-mode flag is passed straight through, and it counts as
 * ready only while it is not initializing. Populating sets the chart implementation's ItemsSource
 * to the manager's DataList, and each list-change notification hands that same list to
 * NotifyClearItems.
 */
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.DataVisualization
{
    internal class FunnelChartBoundListOwner : IBoundListOwner
    {
        #region Members

        private UltraFunnelChart funnelChart;

        #endregion // Members

        #region Constructor

        public FunnelChartBoundListOwner(UltraFunnelChart funnelChart)
        {
            this.funnelChart = funnelChart;
        }

        #endregion // Constructor

        #region IBoundListOwner Members

        Control IBoundListOwner.Control
        {
            get
            {
                return funnelChart;
            }
        }

        bool IBoundListOwner.IsDesignMode
        {
            get
            {
                return funnelChart.IsDesignMode;
            }
        }

        bool IBoundListOwner.IsReady
        {
            get
            {
                // Inverted so that a chart still in its initialization phase reports itself as not
                // ready.
                return !funnelChart.IsInitializing;
            }
        }

        void IBoundListOwner.ListChanged(object sender, ListChangedEventArgs e)
        {
            IList dataList = funnelChart.BoundListManager.DataList;
            // The sender and the change details in e are ignored, so every kind of list change is
            // handled the same way.
            funnelChart.Implementation.NotifyClearItems(dataList);
        }

        void IBoundListOwner.PopulateBoundItems()
        {
            funnelChart.Implementation.ItemsSource = funnelChart.BoundListManager.DataList;
        }

        #endregion // IBoundListOwner Members
    }
}
