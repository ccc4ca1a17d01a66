/*
 * Code-behind for a WPF chart of inventory transaction history with two numeric Y axes (Y_Cost,
 * Y_Qty) and four series. Checkbox clicks run ShowHideSeries, which rebinds each series' value
 * member and hides an axis's labels when none of its series is checked. The button handlers go
 * through MyAxisInfo to read the major tick values each axis has already laid out. They either
 * report them in a message box or, in ButFixAxis_Click, replace both axes' ticks with custom lists
 * that have the same tick count on each side of zero.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using BravoBex.FancyCharts.Common;
using Infragistics.Controls.Charts;

namespace BravoBex.FancyCharts.InventoryCharts
{
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_Charts_by_User_Interaction_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_Charts_by_User_Interaction_%28MVVM%29_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamChart_Crosshairs_Vertical_Orientation_Snap_Single_cr
    //http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamChart_Crosshairs_and_Legends_cr
    // http://help.infragistics.com/NetAdvantage/WPF/2013.1/cr/XamDataChart_-_Value_Overlay_cr


    /// <summary>
    /// Interaction logic for InvTransHistoryChart.xaml
    /// </summary>
    public partial class InvTransHistoryChart
    {
        /// <summary>
        /// InitializeComponent builds the elements declared in the XAML, and the named checkboxes,
        /// series and axes used below are null until it has run.
        /// </summary>
        public InvTransHistoryChart()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Re-evaluates all four series from the current checkbox states, whichever box raised the
        /// click.
        /// </summary>
        private void ChkBoxOptions_Click(object sender, RoutedEventArgs e)
        {
            ShowHideSeries();
        }

        /// <summary>
        /// Each series is switched by changing its ValueMemberPath. A checked box binds the data
        /// member (TransUnitCost, RunningTotCost, TransQty, RunningQty), and an unchecked one binds
        /// ZeroValue, so the series stays in the chart and only the member it plots changes.
        /// IsChecked is a nullable bool, so comparing with true treats the indeterminate state
        /// (null) as unchecked.
        /// </summary>
        public void ShowHideSeries()
        {
            ///////// Show/Hide  Series  /////
            
            if (ChkUnitCost.IsChecked == true)
            {
                UnitCost.ValueMemberPath = "TransUnitCost";
            }
            else
            {
                UnitCost.ValueMemberPath = "ZeroValue";
            }

            if (ChkRunningCost.IsChecked == true)
            {
                RunningCost.ValueMemberPath = "RunningTotCost";
            }
            else
            {
                RunningCost.ValueMemberPath = "ZeroValue";
            }


            if (ChkQty.IsChecked == true)
            {
                Qty.ValueMemberPath = "TransQty";
            }
            else
            {
                Qty.ValueMemberPath = "ZeroValue";
            }


            if (ChkRunningQty.IsChecked == true)
            {
                RunningQty.ValueMemberPath = "RunningQty";
            }
            else
            {
                RunningQty.ValueMemberPath = "ZeroValue";
            }
            // Cost axis labels show while at least one cost series is checked, and the next line
            // applies the same rule to the quantity axis.
            if (ChkUnitCost.IsChecked == true || ChkRunningCost.IsChecked == true) Y_Cost.LabelSettings.Visibility = Visibility.Visible; else Y_Cost.LabelSettings.Visibility = Visibility.Hidden;
            if (ChkQty.IsChecked == true || ChkRunningQty.IsChecked == true) Y_Qty.LabelSettings.Visibility = Visibility.Visible; else Y_Qty.LabelSettings.Visibility = Visibility.Hidden;

        }

        /// <summary>
        /// Builds a report for one axis: its name, each major tick value on its own line, then
        /// count, interval, min, max and the counts above and below zero.
        /// </summary>
        private void GetAxisInfo(NumericYAxis myNumericYAxis)
        {
            try
            {
                var axisname = myNumericYAxis.Name + "\r\n";
                
                AxisInfo axis = MyAxisInfo(myNumericYAxis);


                foreach (var item in axis.AxisMayorVales)
                {
                    axisname = axisname + item.ToString() +  "\r\n";
                }

                System.Windows.MessageBox.Show((axisname) + "Total:   " + axis.TotalMarks.ToString() + "\r\n" +
                                                            "Interval: " + axis.Interval.ToString() + "\r\n" +
                                                            "Min: " + axis.MinValue.ToString() + "\r\n" +
                                                            "Max: " + axis.MaxValue.ToString() + "\r\n" +
                                                            "Tot Above Zero: " + axis.TotalMarksAboveZero.ToString() + "\r\n" +
                                                            "Tot below Zero: " + axis.TotalMarksBelowZero.ToString());
            }
            catch (Exception ex)
            {

                // Errors from reading the axis are shown to the user instead of escaping the
                // button click.
                System.Windows.MessageBox.Show(ex.Message);
            }

        }

        private AxisInfo MyAxisInfo(NumericYAxis myNumericYAxis)
        {
            AxisInfo axis = new AxisInfo();
            try
            {
                var axisname = myNumericYAxis.Name + "\r\n";
                // With no major values, Min throws, and with only one, the index 1 lookup below
                // throws; either way the catch shows the message and returns the AxisInfo filled
                // only up to the failing step.
                axis.AxisMayorVales = myNumericYAxis.ActualTickmarkValues.MajorValues().ToList();
                axis.MinValue = axis.AxisMayorVales.Min();
                axis.MaxValue = axis.AxisMayorVales.Max();
                axis.TotalMarks = axis.AxisMayorVales.Count();
                // Zero counts in neither total, e.g. ticks -50, 0, 50, 100 give 2 above and 1
                // below.
                axis.TotalMarksAboveZero = axis.AxisMayorVales.Count(p => p > 0);
                axis.TotalMarksBelowZero = axis.AxisMayorVales.Count(p => p < 0);
                // Assumes even spacing and takes the gap between the first two ticks, so -50, 0,
                // 50, 100 give Interval 50.
                axis.Interval = axis.AxisMayorVales[1] - axis.AxisMayorVales[0];
               
                return axis;
            }
            catch (Exception ex)
            {
                System.Windows.MessageBox.Show(ex.Message);
                return axis;
            }
        }
       
        /// <summary>
        /// Diagnostic buttons: this one reports on the cost axis, the next on the quantity axis.
        /// </summary>
        private void ButGetTickmarksAmount_Click(object sender, RoutedEventArgs e)
        {
            GetAxisInfo(Y_Cost);
        }

        private void ButGetTickmarksQty_Click(object sender, RoutedEventArgs e)
        {
            GetAxisInfo(Y_Qty);
        }

        /// <summary>
        /// Rebuilds both axes' tick lists, each with its own interval, so both have the same number
        /// of ticks below and above zero. Each side uses the larger of the two axes' counts, so
        /// neither axis ends up with fewer intervals on a side than it had.
        /// </summary>
        private void ButFixAxis_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                AxisInfo AxQty = MyAxisInfo(Y_Qty);
                AxisInfo AxCost = MyAxisInfo(Y_Cost);

                // With an interval of zero or less, the loop counter would never pass the last
                // tick and the do-while below would not end, so the method returns without
                // touching either axis.
                if (AxQty.Interval <= 0 || AxCost.Interval <= 0) return;

                //http://ask.xamarin.com/questions/18561/infragistics-axis-title-vertical-loop-numbers

                int numTicBelow = Math.Max(AxQty.TotalMarksBelowZero, AxCost.TotalMarksBelowZero);
                int numTicAbove = Math.Max(AxQty.TotalMarksAboveZero, AxCost.TotalMarksAboveZero);

                //Qty
                List<double> ticksQty = new List<double>();
                // Example: below-zero counts 2 and 1 give numTicBelow 2, above-zero counts 3 and 4
                // give numTicAbove 4, and a Qty interval of 10 sets first -20 and last 40.
                double firstTickQty = -numTicBelow * AxQty.Interval;
                double lastTickQty = numTicAbove * AxQty.Interval;
                ticksQty.Add(firstTickQty);

                double i = firstTickQty;
                // The check comes after each add, so the list runs one step past lastTickQty: with
                // first -20, last 40 and interval 10 it holds -20 through 50.
                do
                {
                    i = i + AxQty.Interval;
                    ticksQty.Add(i);
                } while (i <= lastTickQty);

                // Replaces the axis's computed tick source with the list just built.
                Y_Qty.ActualTickmarkValues = new CustomTickmarkValues(ticksQty);

                //Cost
                List<double> ticksCost = new List<double>();
                // Cost uses the same counts with its own interval, e.g. interval 500 gives -1000
                // to 2000 and, as above, stops at 2500.
                double firstTickCost = -numTicBelow * AxCost.Interval;
                double lastTickCost = numTicAbove * AxCost.Interval;
                ticksCost.Add(firstTickCost);

                double j = firstTickCost;
                do
                {
                    j = j + AxCost.Interval;
                    ticksCost.Add(j);
                } while (j <= lastTickCost);

                Y_Cost.ActualTickmarkValues = new CustomTickmarkValues(ticksCost);

            }
            catch (Exception ex)
            {
                // If Cost fails after Qty was already set, Qty keeps its new ticks.
                System.Windows.MessageBox.Show(ex.Message.ToString());
            }
           
        }
    }
}
