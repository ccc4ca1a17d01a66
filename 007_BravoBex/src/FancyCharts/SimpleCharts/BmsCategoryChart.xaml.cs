/*
 * Code-behind for a category chart whose data arrives in one of four ways, one per constructor:
 * nothing, a DataTable, a CategoryChartViewModel, or a collection of
 * GenericDataPointMultipleSeries. The middle two set Grid1's DataContext for the XAML bindings,
 * and the last feeds XamCategoryChart1 directly.
 */
using System.Collections.ObjectModel;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using Infragistics.Controls.Charts;
using Infragistics.Windows.DataPresenter;
using Infragistics.Windows.DataPresenter.ExcelExporter;
using System.Windows.Forms;
using Binding = System.Windows.Data.Binding;
using KeyEventArgs = System.Windows.Input.KeyEventArgs;

namespace BravoBex.FancyCharts.SimpleCharts
{
    /// <summary>
    /// Interaction logic for BmsCategoryChart.xaml
    /// </summary>
    public partial class BmsCategoryChart
    {
        public BmsCategoryChart()
        {
            InitializeComponent();
        }

        public BmsCategoryChart(DataTable dt)
        {
            InitializeComponent();
            // The table's DefaultView is a DataView, so bindings see rows as DataRowView items.
            Grid1.DataContext = dt.DefaultView;
        }

        public BmsCategoryChart(BravoBex.FancyCharts.ViewModels.CategoryChartViewModel categoryChartViewModel)
        {
            InitializeComponent();
            Grid1.DataContext = categoryChartViewModel;
        }

        public BmsCategoryChart(ObservableCollection<BravoBex.FancyCharts.Common.GenericDataPointMultipleSeries> genericDataPointMultipleSeries)
        {
            InitializeComponent();
            // Setting null locally also blocks any inherited DataContext, so the chart's items
            // come only from ItemsSource.
            Grid1.DataContext = null;
            XamCategoryChart1.ItemsSource = genericDataPointMultipleSeries;
        }
    }
}
