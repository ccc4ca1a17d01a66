/*
 * Prepares points for an inventory-over-time surface chart and maps axis positions back to labels.
 * GraphInventoryOverTime fills two static lists with the distinct part ids and dates, each sorted.
 * It then sets every point's X to its date's index and Y to its part's index, so the chart plots
 * on an integer grid. Get_X_Value and Get_Y_Value read the same static lists, so labels always
 * resolve against the most recently graphed data.
 */
using BravoBex.FancyCharts.Common;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections.ObjectModel;

namespace BravoBex.FancyCharts.SurfaceCharts.ViewModels
{
    public static class SurfaceData
    {
        //Used to store unique part ids...
        public static List<string> PartList;

        //Used to store unique dates...
        public static List<DateTime> DateList;

        /// <summary>
        /// Updates and returns the same collection it is given, or the sample set. DateList and
        /// PartList are only valid for these points after this returns.
        /// </summary>
        public static ObservableCollection<DataPoint> GraphInventoryOverTime(ObservableCollection<DataPoint> dataPoints)
        {
            if (PartList != null)
            {
                PartList.Clear();
            }
            else
            {
                PartList = new List<string>();
            }

            if (DateList != null)
            {
                DateList.Clear();
            }
            else
            {
                DateList = new List<DateTime>();
            }

            // With no input, a sample of three parts over four dates is used, giving a 4 by 3
            // grid.
            if (dataPoints == null)
            {
                dataPoints = new ObservableCollection<DataPoint>
                {
                    new DataPoint(DateTime.Parse("2020/01/05"), "Part A", 8),
                    new DataPoint(DateTime.Parse("2020/01/06"), "Part A", 8),
                    new DataPoint(DateTime.Parse("2020/01/07"), "Part A", 5),
                    new DataPoint(DateTime.Parse("2020/01/08"), "Part A", 7),

                    new DataPoint(DateTime.Parse("2020/01/05"), "Part B", 3),
                    new DataPoint(DateTime.Parse("2020/01/06"), "Part B", 24),
                    new DataPoint(DateTime.Parse("2020/01/07"), "Part B", 22),
                    new DataPoint(DateTime.Parse("2020/01/08"), "Part B", 22),

                    new DataPoint(DateTime.Parse("2020/01/05"), "Part C", 6),
                    new DataPoint(DateTime.Parse("2020/01/06"), "Part C", 12),
                    new DataPoint(DateTime.Parse("2020/01/07"), "Part C", 15),
                    new DataPoint(DateTime.Parse("2020/01/08"), "Part C", 15),
                };
            }

            //Step 1: build the list of unique part ids and Dates
            Step_01_CreteListUniquePartsAndDates(dataPoints);

            //Step 2: Assign X and Y values to each data point
            Step_02_AssignXandYvaluesToEachDataPoint(dataPoints);
            

            return dataPoints;
        }

        private static void Step_01_CreteListUniquePartsAndDates(ObservableCollection<DataPoint> inventoryValuationDataPoints)
        {
            // The list position becomes the axis coordinate, so sorting puts parts in alphabetical
            // order and dates in time order along the axes.
            PartList = inventoryValuationDataPoints.OrderBy(a => a.PartId).Select(o => o.PartId).Distinct().OrderBy(j => j).ToList();
            DateList = inventoryValuationDataPoints.OrderBy(a => a.PeriodDate).Select(o => o.PeriodDate).Distinct().OrderBy(j => j).ToList();
        }

        private static void Step_02_AssignXandYvaluesToEachDataPoint(ObservableCollection<DataPoint> inventoryValuationDataPoints)
        {
            foreach (var dataPoint in inventoryValuationDataPoints)
            {
                // FindIndex gives the position in the sorted list: for the sample data, Part B on
                // the second date gets X = 1 and Y = 1.
                dataPoint.X = DateList.FindIndex(a => a == dataPoint.PeriodDate);
                dataPoint.Y = PartList.FindIndex(a => a == dataPoint.PartId);
            }
        }

        //These two functions will be used for the control labels
        public static string Get_X_Value(object x)
        {
            try
            {
                // Convert.ToInt32 rounds a fractional tick to the nearest index, and the date is
                // shown in the current culture's short date pattern. A null list, a non-numeric
                // value or an index outside the list yields an empty label.
                return DateList.ElementAt(Convert.ToInt32(x)).Date.ToString("d");
            }
            catch (Exception)
            {


            }
            return "";
        }
         
        public static string Get_Y_Value(object y)
        {
            try
            {
               // This is the same lookup against the part list, so a tick with no part gets an
               // empty label.
               return PartList.ElementAt(Convert.ToInt32(y));
            }
            catch (Exception)
            {


            }
            return "";
        }



    }
}
