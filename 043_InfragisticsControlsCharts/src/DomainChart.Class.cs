using System.Windows;
using System.Windows.Media.Animation;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Windows.Threading;
using System.Windows.Controls;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Toolbar;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// The base class for the XamDataChart domain charts.
    /// </summary>
    public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
    {
        #region Properties

        #region DataChart
        /// <summary>
        /// Returns the DataChart hosted by this chart.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public XamDataChart DataChart
        {
            // Reads through Implementation, so the value is whatever OnApplyTemplate last stored
            // and stays unset until a template has been applied.
            get { return this.Implementation.DataChart; }
        }
        #endregion

        #endregion

        #region Methods

        #region Overrides
        #region OnApplyTemplate
        /// <summary>
        /// Called when a new template is applied.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The cast with as leaves DataChart null when the template has no part with this name
            // or it is not a XamDataChart, so callers of DataChart must handle null.
            this.Implementation.DataChart = this.GetTemplateChild(DataChartElementName) as XamDataChart;
        }
        #endregion

        #region OnCreateAutomationPeer
        /// <summary>
        /// Creates the automation peer, which provides access to UI automation.
        /// </summary>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            // Supplies the chart-specific peer that screen readers and UI automation tools use
            // instead of the default control peer.
            return new Infragistics.Controls.Charts.AutomationPeers.XamDomainChartAutomationPeer(this);
        }
        #endregion
        #endregion

        #endregion
    }
}
