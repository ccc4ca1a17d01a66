// Compile-only stand-in for the outside WPF radial gauge (Infragistics.Controls.Gauges.XamRadialGauge and
// XamRadialGaugeRange): the members 001's UC_Gauge and FInventoryBackdated set. The vendor copy in 045_Gauges
// needs the library's missing core and lacks these members, so it is not used.
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Gauges
{
    public class XamRadialGauge : Control
    {
        public double MinimumValue { get; set; }
        public double MaximumValue { get; set; }
        public double Value { get; set; }
        public double LabelInterval { get; set; }
        public ObservableCollection<XamRadialGaugeRange> Ranges { get; } = new ObservableCollection<XamRadialGaugeRange>();
    }

    public class XamRadialGaugeRange : DependencyObject
    {
        public Brush Brush { get; set; }
        public double StartValue { get; set; }
        public double EndValue { get; set; }
    }
}
