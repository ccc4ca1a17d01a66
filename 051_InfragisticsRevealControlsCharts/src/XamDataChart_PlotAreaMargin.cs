/*
 * Supplies the UI Automation peer for the chart, a XamDataChartAutomationPeer bound to this
 * instance.
 */
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
    public partial class XamDataChart
    {
        #region Methods

        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new Infragistics.Reveal.Controls.Charts.AutomationPeers.XamDataChartAutomationPeer(this);
        }

        #endregion Methods
    }
}
