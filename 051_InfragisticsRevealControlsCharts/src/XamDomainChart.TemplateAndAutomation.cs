/*
 * Links the chart control to its template and UI automation: when the template is applied, the
 * named template part is stored on the Implementation object, and the DataChart property reads it
 * back from there.
 */
using Infragistics.Reveal.Controls.Charts.AutomationPeers;
using Infragistics.Reveal.Controls.Toolbar;
using System.ComponentModel;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
    public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
    {
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // If the template part is missing or is not a XamDataChart, the "as" cast yields null
            // and null is stored.
            this.Implementation.DataChart = GetTemplateChild(DataChartElementName) as XamDataChart;
        }

        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new XamDomainChartAutomationPeer(this);
        }

        /// <summary>
        /// Hidden from designers and IntelliSense.
        /// </summary>
        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
        public XamDataChart DataChart { get => this.Implementation.DataChart; }
    }
}
