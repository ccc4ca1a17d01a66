using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Collections.Generic;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls;
using System.Linq;
using System.Linq.Expressions;
using Infragistics.Reveal.Controls.Titled;
using Infragistics.Reveal.Controls.Charts.DataAdapters;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Data class, contains line equation methods and Break even items calculations.
    /// </summary>
    internal class BreakEvenDataInfo : ScatterDataInfo
    {
        /// <summary>
        /// BreakEvenDataInfo constructor.
        /// </summary>
        /// <param name="context">Data source context</param>
        public BreakEvenDataInfo(DataSeriesAdapterRunContext context)
            : base(context)
        {
            ActualItems = new List<BreakEvenItem>();
            OrginalItems = new List<BreakEvenItem>();
            BreakEvenLines = new List<BreakEvenItem>();

            BindingUnits = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Units};
            BindingFixedCost = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.FixedCost};
            BindingVariableCost = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.VariableCost };
            BindingTotalCost = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.TotalCost };
            BindingRevenue = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Sales };
            BindingMarginalProfit = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Profit };
        }

        /// <summary>
        /// List of all items from data
        /// </summary>
        public List<BreakEvenItem> ActualItems { get; set; }


        /// <summary>
        /// Points in intersections that needs to be drawn on chart.
        /// </summary>
        public List<BreakEvenItem> BreakEvenLines { get; set; }

        /// <summary>
        /// Actual items from datasource
        /// </summary>
        public List<BreakEvenItem> OrginalItems { get; set; }

        /// <summary>
        /// Break Even item with minimum values
        /// </summary>
        public BreakEvenItem Min { get; set; }

        /// <summary>
        /// Break Even item with maximum values
        /// </summary>
        public BreakEvenItem Max { get; set; }

        /// <summary>
        /// List of two dimensional points, for drawing area for profit
        /// </summary>
        public List<List<Point>> ProfitPoints { get; set; }

        /// <summary>
        /// List of two dimensional points, for drawing area for negative revenue
        /// </summary>
        public List<List<Point>> NegativeRevenuePoints { get; set; }

        /// <summary>
        /// List of two dimensional points, for drawing area for positive revenue
        /// </summary>
        public List<List<Point>> PositiveRevenuePoints { get; set; }

        /// <summary>
        /// Member path hint associated with FixedCost value
        /// </summary>
        public DataSeriesMemberPathHint BindingFixedCost { get; set; }

        /// <summary>
        /// Member path hint associated with VariableCost value
        /// </summary>
        public DataSeriesMemberPathHint BindingVariableCost { get; set; }

        /// <summary>
        /// Member path hint associated with TotalCost value
        /// </summary>
        public DataSeriesMemberPathHint BindingTotalCost { get; set; }

        /// <summary>
        /// Member path hint associated with Sales Revenue  value
        /// </summary>
        public DataSeriesMemberPathHint BindingRevenue { get; set; }

        /// <summary>
        /// Member path hint associated with MarginalProfit value
        /// </summary>
        public DataSeriesMemberPathHint BindingMarginalProfit { get; set; }

        /// <summary>
        /// Member path hint associated with Units value
        /// </summary>
        public DataSeriesMemberPathHint BindingUnits { get; set; }

        /// <summary>
        /// Method that generates actual break even item.
        /// </summary>
        public new void GeneratePoints()
        {
            // Both lists are rebuilt from OrginalItems, so calling this again does not duplicate
            // points.
            BreakEvenLines.Clear();
            ActualItems.Clear();
            ActualItems.AddRange(OrginalItems);
            // A single row cannot define a line, so a second point at zero units, zero revenue and
            // the same fixed cost is added as the line's other end.
            if (ActualItems.Count == 1)
            {
                var i2 = new BreakEvenItem();
                i2.FixedCost = OrginalItems[0].FixedCost;
                i2.VariableCost = 0;
                i2.MarginalProfit = 0;
                i2.SalesRevenue=0;
                i2.Units=0;
                ActualItems.Add(i2);
            }
            // Seeded with the extreme doubles so the first item always replaces them.
            Min = new BreakEvenItem() { MarginalProfit = Double.MaxValue, VariableCost = Double.MaxValue, FixedCost = Double.MaxValue, SalesRevenue = Double.MaxValue, Units = Double.MaxValue };
            Max = new BreakEvenItem() { MarginalProfit = Double.MinValue, VariableCost = Double.MinValue, FixedCost = Double.MinValue, SalesRevenue = Double.MinValue, Units = Double.MinValue };
            BreakEvenItem item;
            // Each field's minimum and maximum are taken on their own, so Min and Max can mix
            // values from different rows.
            for (int j = 0; j < ActualItems.Count; j++)
            {
                item = ActualItems[j];
                Min.VariableCost = Math.Min(Min.VariableCost, item.VariableCost);
                Max.VariableCost = Math.Max(Max.VariableCost, item.VariableCost);

                Min.FixedCost = Math.Min(Min.FixedCost, item.FixedCost);
                Max.FixedCost = Math.Max(Max.FixedCost, item.FixedCost);

                Min.Units = Math.Min(Min.Units, item.Units);
                Max.Units = Math.Max(Max.Units, item.Units);

                Min.MarginalProfit = Math.Min(Min.MarginalProfit, item.MarginalProfit);
                Max.MarginalProfit = Math.Max(Max.MarginalProfit, item.MarginalProfit);

                Min.SalesRevenue = Math.Min(Min.SalesRevenue, item.SalesRevenue);
                Max.SalesRevenue = Math.Max(Max.SalesRevenue, item.SalesRevenue);
            }

            //equations of lines
            LineEquation profit = new LineEquation(Min.Units, Min.MarginalProfit, Max.Units, Max.MarginalProfit);
            LineEquation revenue = new LineEquation(Min.Units, Min.SalesRevenue, Max.Units, Max.SalesRevenue);
            // Cost uses Min.TotalCost and Max.TotalCost, derived from the separately taken fixed
            // and variable extremes.
            LineEquation cost = new LineEquation(Min.Units, Min.TotalCost, Max.Units, Max.TotalCost);
            LineEquation fcost = new LineEquation(Min.Units, Min.FixedCost, Max.Units, Max.FixedCost);

            //intersection of lines
            System.Windows.Point breakEven = Compute.Intersection(revenue, cost);
            // This point, where marginal profit covers fixed cost, bounds the safety margin area.
            System.Windows.Point notProfitable = Compute.Intersection(profit, fcost);

            //wrap break even point
            var bep = new BreakEvenItem();
            bep.FixedCost = ActualItems[0].FixedCost;
            // Variable cost at break even is what remains of the revenue after fixed cost, e.g.
            // revenue 1000 and fixed cost 400 give 600.
            bep.VariableCost = breakEven.Y - bep.FixedCost;
            bep.SalesRevenue = breakEven.Y;
            bep.MarginalProfit = notProfitable.Y;
            bep.Units = breakEven.X;

            //from this  
            BreakEvenItem i1 = new BreakEvenItem();
            i1.SalesRevenue = breakEven.Y;
            i1.Units = breakEven.X;
            //to this
            var e = new BreakEvenItem();
            e.SalesRevenue = notProfitable.Y;
            e.Units = notProfitable.X;

            //points needed for drawing lines from x and y axes
            BreakEvenItem i = new BreakEvenItem();
            i.SalesRevenue = breakEven.Y;
            i.Units = Min.Units;
            BreakEvenItem i5 = new BreakEvenItem();
            i5.SalesRevenue = 0;
            i5.Units = breakEven.X;
         
            // Order matters: from the Y axis at break even revenue, to the break even point, then
            // down to zero on the X axis.
            BreakEvenLines.Add(i);
            BreakEvenLines.Add(i1);
            BreakEvenLines.Add(i5);

            //points for drawning areas
            ProfitPoints = new List<List<Point>>();
            // Triangle from where profit meets fixed cost to both lines' right ends.
            ProfitPoints.Add(new List<Point>(){notProfitable, fcost.End, profit.End});

            NegativeRevenuePoints = new List<List<Point>>();
            // Triangle left of break even between the revenue and cost lines' starts, where cost
            // exceeds revenue.
            NegativeRevenuePoints.Add(new List<Point>() { breakEven, revenue.Start, cost.Start });
            
            PositiveRevenuePoints = new List<List<Point>>();
            // Triangle right of break even between the cost and revenue ends, where revenue
            // exceeds cost.
            PositiveRevenuePoints.Add(new List<Point>() { breakEven, cost.End, revenue.End }); 
          
        }



        /// <summary>
        /// Updates binding based on values from property names and format string
        /// </summary>
        /// <param name="propNames">List of property names</param>
        /// <param name="propFormat">Format string</param>
        internal override void UpdateNumericProps(List<string> propNames, string propFormat = null)
        {
            // Empty or missing names leave every binding without a path, which makes GetDataInfo
            // return null.
            if (propNames == null || propNames.Count == 0)
            {
                return;
            }
            BindingVariableCost.Update(ShapeChartUtils.GetVariableCost(propNames).ToArray(), propFormat);
            BindingFixedCost.Update(ShapeChartUtils.GetFixedCost(propNames).ToArray(), propFormat);
            BindingTotalCost.Update(ShapeChartUtils.GetTotalCost(propNames).ToArray(), propFormat);
            BindingRevenue.Update(ShapeChartUtils.GetSalesRevenue(propNames).ToArray(), propFormat);
            BindingMarginalProfit.Update(ShapeChartUtils.GetSalesProfit(propNames).ToArray(), propFormat);
            BindingUnits.Update(ShapeChartUtils.GetSalesUnits(propNames).ToArray(), propFormat);

        }
    }


    /// <summary>
    /// BreakEvenPoints class, only true purpose is to cheat xamshape series point property.
    /// </summary>
    [DontObfuscate]
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    public class BreakEvenPoints
    {
        /// <summary>
        /// Points, whose only purpose is cheating Infragistics.Controls.Charts.ShapeSeries series
        /// </summary>
        [ClientName("Points")]
        public List<List<Point>> Points { get; set; }
    }


    /// <summary>
    /// BreakEvenItem class, representing one point in break even series.
    /// </summary>
    [DontObfuscate]
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
    public class BreakEvenItem
    {
        /// <summary>
        /// Fixed cost
        /// </summary>
        [ClientName("FixedCost")]
        public double FixedCost { get; set; }
        /// <summary>
        /// Variable cost
        /// </summary>
        [ClientName("VariableCost")]
        public double VariableCost { get; set; }
        /// <summary>
        /// Revenue
        /// </summary>
        [ClientName("SalesRevenue")]
        public double SalesRevenue { get; set; }
        /// <summary>
        /// Total profit
        /// </summary>
        [ClientName("MarginalProfit")]
        public double MarginalProfit { get; set; }
        /// <summary>
        /// Units produced and sold
        /// </summary>
        [ClientName("Units")]
        public double Units { get; set; }
        /// <summary>
        /// Not set or read by the break even calculation shown here.
        /// </summary>
        [ClientName("Ratio")]
        public double Ratio { get; set; }
        /// <summary>
        /// Profit calculated with all cost positions included
        /// </summary>
        [ClientName("ActualProfit")]
        public double ActualProfit
        {
            get
            {
                // Revenue minus both costs, e.g. 1000 - 600 - 400 = 0 exactly at break even.
                return SalesRevenue - VariableCost - FixedCost;
            }
        }
        /// <summary>
        /// Sum of variable and fixed cost
        /// </summary>
        [ClientName("TotalCost")]
        public double TotalCost { get { return FixedCost + VariableCost; } }

    }
}
