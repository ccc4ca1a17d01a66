/*
 * Turns a data source with units, revenue, fixed cost and variable cost columns into the series of
 * a break-even chart. Evaluate calls GetDataInfo, which resolves column paths from the first
 * item's numeric properties, parses every row into a BreakEvenItem and then has
 * BreakEvenDataInfo.GeneratePoints derive the break-even geometry; only after that does
 * AddDataSeries publish anything. Three polygon series come from the derived area point lists and
 * six line series from ActualItems and BreakEvenLines, all on numeric primary and secondary axes
 * with no markers. Where a series maps to a source column, MarkUsedSourcePath adds a Source hint
 * that joins the outer context path to that column's path.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using System.Collections.Generic;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls;
using System.Linq;
using System.Linq.Expressions;
using Infragistics.Reveal.Controls.Titled;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Controls.Localization;
using Infragistics.Reveal.Core.Help;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// BreakEvenDataRule is a data rule used for populating series in Break Even Chart
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class BreakEvenDataRule : PriorityDataRule
    {
        /// <summary>
        /// Constructor for BreakEvenDataRule.
        /// </summary>
        public BreakEvenDataRule() 
        {
            Priority = 100;
        }

        /// <summary>
        /// Generates points from data. Used to create series for chart. 
        /// </summary>
        public override void Evaluate(DataSeriesAdapterRunContext context)
        {
            // GetDataInfo returns null when the source has no rows or lacks any of the four
            // required column bindings, and then no series are added at all.
            var info = GetDataInfo(context);
            if (info == null || info.ScatterType == ScatterType.None)
                return;
            AddDataSeries(context, info);
        }

        /// <summary>
        /// Adds all required data series for displaying BreakEvenChart properly.
        /// </summary>
        /// <param name="context">Context</param>
        /// <param name="data">Data for break even chart creation</param>
        private void AddDataSeries(DataSeriesAdapterRunContext context, BreakEvenDataInfo data)
        {
            // Each title is looked up by a localization key, with the English text passed as the
            // fallback.
            var profitTitle = context.Localize("BreakEvenTitle_ProfitArea", "Profit Area");
            var lossTitle = context.Localize("BreakEvenTitle_LossArea", "Loss Area");
            var marginTitle = context.Localize("BreakEvenTitle_SafetyMargin", "Safety Margin");
            var revTitle = context.Localize("BreakEvenTitle_SalesRevenue", "Sales Revenue");
            var costTitle = context.Localize("BreakEvenTitle_TotalCost", "Total Cost");
            var fixedCostTitle = context.Localize("BreakEvenTitle_FixedCost", "Fixed Cost");
            var variableCostTitle = context.Localize("BreakEvenTitle_VariableCost", "Variable Cost");
            var salesTitle = context.Localize("BreakEvenTitle_MarginalProfit", "Marginal Profit"); 
            var breakEvenTitle = context.Localize("BreakEvenTitle_BreakEven", "Break Even"); 

            // remember outer (here shared context) data source path for further memberpathhint adjustments
            var sharedContextPath = context.GetCurrentPath();

            

            // Titles do not follow the data names: PositiveRevenuePoints, the triangle between the
            // cost and revenue lines beyond the break-even point, is shown as the profit area,
            // NegativeRevenuePoints as the loss area, and ProfitPoints, bounded by the marginal
            // profit and fixed cost lines, as the safety margin.
            var positiveRevenue = new DataSeries()
            {
                Data = ToPointList(data.PositiveRevenuePoints),
                 DataPath ="PositiveRevenuePoints",
                 Title = profitTitle,
                 SuggestedMarker = DataSeriesMarker.None, 
            };

            // The shape series reads its polygons from the Points member of the single
            // BreakEvenPoints wrapper built by ToPointList, so this path string must match that
            // property's name.
            positiveRevenue.AddMemberPathHint("Points", DataSeriesIntent.Shape);
            positiveRevenue.SuggestedSeries = DataSeriesType.Polygon;
            positiveRevenue.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            positiveRevenue.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            positiveRevenue.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(positiveRevenue, this);
            // Same polygon setup as above, for the triangle between the start of the revenue line,
            // the start of the cost line and the break-even point.
            var negativeRevenue = new DataSeries()
           {

               Data = ToPointList(data.NegativeRevenuePoints),
               DataPath = "NegativeRevenuePoints",
               Title = lossTitle,
               SuggestedMarker = DataSeriesMarker.None,
           };

            negativeRevenue.AddMemberPathHint("Points", DataSeriesIntent.Shape);
            negativeRevenue.SuggestedSeries = DataSeriesType.Polygon;
            negativeRevenue.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            negativeRevenue.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            negativeRevenue.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(negativeRevenue, this);
            // Safety margin triangle running from the intersection of marginal profit and fixed
            // cost to the end points of both lines.
            var profit = new DataSeries()
             {
                 Data = ToPointList(data.ProfitPoints),
                 DataPath = "ProfitPoints",
                 Title = marginTitle,
                 SuggestedMarker = DataSeriesMarker.None,
             };
            profit.AddMemberPathHint("Points", DataSeriesIntent.Shape);
            profit.SuggestedSeries = DataSeriesType.Polygon;
            profit.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            profit.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            profit.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(profit, this);

            // The line series all share ActualItems, so with a single source row they also plot
            // the zero-unit item that GeneratePoints appends, giving each line two points.
            var sales = new DataSeries()
            {
                Data = data.ActualItems,
                DataPath = "SalesRevenue",
                Title = revTitle,
                SuggestedMarker = DataSeriesMarker.None,
            };
            // Y comes from the SalesRevenue property and X from Units; these are BreakEvenItem
            // property names, not source column names.
            sales.AddMemberPathHint("SalesRevenue", DataSeriesIntent.Series);
            sales.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            sales.SuggestedSeries = DataSeriesType.Line;
            sales.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            sales.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            sales.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(sales, this);

            // Patch the binding
            MarkUsedSourcePath(sales, context, data.BindingRevenue, sharedContextPath);


          
            // Total cost gets no Source hint, because it is the computed TotalCost property (fixed
            // plus variable) rather than a column read from the source.
            var totalCost= new DataSeries()
            {
                Data = data.ActualItems,
                DataPath = "TotalCost",
                Title = costTitle,
                SuggestedMarker = DataSeriesMarker.None,
            };
            totalCost.AddMemberPathHint("TotalCost", DataSeriesIntent.Series);
            totalCost.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            totalCost.SuggestedSeries = DataSeriesType.Line;
            totalCost.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            totalCost.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            totalCost.SuggestedMarker = DataSeriesMarker.None;
            
            context.AddDataSeries(totalCost, this);

            var fixedCost = new DataSeries()
            {
                Data = data.ActualItems,
                DataPath = "FixedCost",
                Title = fixedCostTitle,
                SuggestedMarker = DataSeriesMarker.None,
            };
            fixedCost.AddMemberPathHint("FixedCost", DataSeriesIntent.Series);
            fixedCost.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            fixedCost.SuggestedSeries = DataSeriesType.Line;
            fixedCost.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            fixedCost.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            fixedCost.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(fixedCost, this);

            // Patch the binding
            MarkUsedSourcePath(fixedCost, context, data.BindingFixedCost, sharedContextPath);
            



            var variableCost = new DataSeries()
            {
                Data = data.ActualItems,
                DataPath = "VariableCost",
                Title = variableCostTitle,
                SuggestedMarker = DataSeriesMarker.None,
            };

            variableCost.AddMemberPathHint("VariableCost", DataSeriesIntent.Series);
            variableCost.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            variableCost.SuggestedSeries = DataSeriesType.Line;
            variableCost.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            variableCost.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            variableCost.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(variableCost, this);

            // Patch the binding
            MarkUsedSourcePath(variableCost, context, data.BindingVariableCost, sharedContextPath);


           // Uses the localized marginal profit title; its values are either read from the bound
           // column or computed as revenue minus variable cost in GetDataInfo.
           var marginal = new DataSeries()
           {
               Data = data.ActualItems,
               DataPath = "MarginalProfit",
               Title = salesTitle,
               SuggestedMarker = DataSeriesMarker.None,
           };
            marginal.AddMemberPathHint("MarginalProfit", DataSeriesIntent.Series);
            marginal.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            marginal.SuggestedSeries = DataSeriesType.Line;
            marginal.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            marginal.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            marginal.SuggestedMarker = DataSeriesMarker.None;
            context.AddDataSeries(marginal, this);

            // Only a bound marginal profit column gets a Source hint; without one the values were
            // computed and there is no column path to join.
            if (data.BindingMarginalProfit.HasPath())
            {
                // Patch the binding for marginal profit if any
                MarkUsedSourcePath(marginal, context, data.BindingMarginalProfit, sharedContextPath);
            }


            // BreakEvenLines holds three points: break-even revenue at the smallest unit count,
            // the break-even point itself, and zero revenue at the break-even unit count, forming
            // guide lines from the y axis and down to the x axis.
            var breakEven = new DataSeries()
            {
                Data = data.BreakEvenLines,
                DataPath = "BreakEvenLines",
                Title = breakEvenTitle,
                SuggestedMarker = DataSeriesMarker.None,
            };
            // Plotted through SalesRevenue and Units like the sales line; its Source hint below
            // points at the units column.
            breakEven.AddMemberPathHint("SalesRevenue", DataSeriesIntent.Series);
            breakEven.AddMemberPathHint("Units", DataSeriesIntent.CategoryX);
            breakEven.SuggestedSeries = DataSeriesType.Line;
            breakEven.SuggestedPrimaryAxis = DataSeriesAxisType.Numeric;
            breakEven.SuggestedSecondaryAxis = DataSeriesAxisType.Numeric;
            breakEven.SuggestedMarker = DataSeriesMarker.None;

            context.AddDataSeries(breakEven, this);

            // Patch the binding
            MarkUsedSourcePath(breakEven, context, data.BindingUnits, sharedContextPath);


        }

        /// <summary>
        /// Converts PointList to BreakEvenPointsList (this is workaround. Just because shape series asks for Points Property which is basically only one member).
        /// </summary>
        /// <param name="points">Points from data</param>
        /// <returns>List of point class, whichcontains list of points</returns>
        private List<BreakEvenPoints> ToPointList(List<List<Point>> points)
        { 
            // The whole nested point list goes into one wrapper, so the returned list always has
            // exactly one element however many polygons the input holds.
            List<BreakEvenPoints> ret = new List<BreakEvenPoints>();
            var temp = new BreakEvenPoints();
            temp.Points = points;
            ret.Add(temp);
            return ret;
        }

        private void MarkUsedSourcePath(DataSeries dataSeries, DataSeriesAdapterRunContext context, DataSeriesMemberPathHint hint, string originalPath)
        {                                             
            // Example: a shared context path of Data and a hint path of Revenue give the Source
            // path Data.Revenue; the hint is added next to the series' existing Series and
            // CategoryX hints.
            var cascadeHint = new DataSeriesMemberPathHint()
            {
                Intent = DataSeriesIntent.Source,
                Path = originalPath + "." + hint.Path,                                          
            };           
            dataSeries.AddMemberPathHint(cascadeHint);
        }

        internal BreakEvenDataInfo GetDataInfo(DataSeriesAdapterRunContext context)
        {
            BreakEvenDataInfo info = new BreakEvenDataInfo(context);
            // An ItemsTotal of zero means there is nothing to chart, so null is returned before
            // any binding work.
            if (info.ItemsTotal == 0)
                return null;
            for (int i = 0; i < info.ItemsTotal; i++)
            {
                // Binding happens once, on the first pass, from the analyzer's property lists; the
                // resulting paths are then used for every row.
                if (i == 0)
                {
                    var stringProps = ToList(info.Analyzer.GetAllStringProperties());
                    var numericProps = ToList(info.Analyzer.GetAllNumericProperties());
                    // UpdateNumericProps fills the six member path hints by picking candidate
                    // columns out of the numeric property names through ShapeChartUtils.
                    info.UpdateNumericProps(numericProps);
                    info.UpdateStringProps(stringProps);

                    // verify if we have necessary info to continue
                    if (!info.BindingUnits.HasPath() ||
                        !info.BindingRevenue.HasPath() ||
                        !info.BindingFixedCost.HasPath() ||
                        !info.BindingVariableCost.HasPath())
                    {
                        // Units, revenue, fixed cost and variable cost are required; total cost
                        // and marginal profit columns are optional.
                        return null;
                    }
                }
                    
               
                var item = info.Provider.GetItemAtIndex(i);
                var v = new BreakEvenItem();
                // Each value goes through ToString and double.Parse, so a null cell or text the
                // current culture cannot parse as a number throws instead of being skipped.
                v.FixedCost = double.Parse(info.Provider.GetItemValue(item, info.BindingFixedCost.Path).ToString());
                v.VariableCost = double.Parse(info.Provider.GetItemValue(item, info.BindingVariableCost.Path).ToString());
                v.Units = double.Parse(info.Provider.GetItemValue(item, info.BindingUnits.Path).ToString());
                v.SalesRevenue = double.Parse(info.Provider.GetItemValue(item, info.BindingRevenue.Path).ToString());
                
                double? marginalProfit = null;

                // Marginal profit is read only when a column for it was bound.
                if (info.BindingMarginalProfit.HasPath())
                {
                    marginalProfit = double.Parse(info.Provider.GetItemValue(item, info.BindingMarginalProfit.Path).ToString());
                    
                }

                // With no column, or a NaN or infinite value, marginal profit falls back to
                // revenue minus variable cost; for revenue 500 and variable cost 200 that gives
                // 300.
                if (marginalProfit == null || double.IsNaN(marginalProfit.Value) || double.IsInfinity(marginalProfit.Value))
                {
                    v.MarginalProfit = v.SalesRevenue - v.VariableCost;
                }
                else
                {
                    v.MarginalProfit = (double)marginalProfit;
                }


                // Rows are collected in OrginalItems; GeneratePoints later copies them into
                // ActualItems and derives Min, Max and the break-even geometry from them.
                info.OrginalItems.Add(v);
            }

            // Must run after every row is loaded, since the lines it builds span the minimum and
            // maximum values across all items.
            info.GeneratePoints();
            // Marks the info as complete, which Evaluate checks before adding series.
            info.ScatterType = ScatterType.BreakEven;
            return info;

        }
 
    }
}
