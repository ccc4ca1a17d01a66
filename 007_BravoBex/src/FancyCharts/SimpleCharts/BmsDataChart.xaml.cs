/*
 * Code-behind for a general data chart, adding no behavior beyond loading its XAML-defined layout.
 */
using System.Windows;
using System.Windows.Controls;

namespace BravoBex.FancyCharts.SimpleCharts
{
    /// <summary>
    /// Interaction logic for BmsDataChart.xaml
    /// </summary>
    
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_Charts_by_User_Interaction_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_Charts_by_User_Interaction_%28MVVM%29_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamChart_Crosshairs_Vertical_Orientation_Snap_Single_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamChart_Crosshairs_and_Legends_cr
    // http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_-_Value_Overlay_cr

    public partial class BmsDataChart
    {
        /// <summary>
        /// InitializeComponent creates and connects the elements declared in the matching XAML
        /// file.
        /// </summary>
        public BmsDataChart()
        {
            InitializeComponent();
        }
    }
}
