/*
 * Suggests a series for shape data using the same detection as ScatterDataRule, since Evaluate and
 * GetDataInfo are inherited, and replaces only how the series is built. The shapes binding is also
 * passed as a hint, and the detected ScatterType maps straight to a series. Point data goes
 * through the same size and binding choices as the base rule, Polyline and Polygon map to their
 * own series types, and Unknown maps to Table.
 */
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// A rule to detect and suggest common scatter type series (like Line, Area, Pie etc.)
    /// </summary>
    [global::System.Runtime.CompilerServices.DontHideAttribute(), global::System.Runtime.CompilerServices.DontObfuscateAttribute()]
    public class ShapeDataRule : ScatterDataRule
    {

        /// <summary>
        /// Constructs a new instance of ShapeDataRule
        /// </summary>
        public ShapeDataRule() : base()
        {
             // Keeps the base thresholds and only changes the priority from 10 to 20.
             this.Priority = 20;
        }
        /// <summary>
        /// Because this overrides the base version, Evaluate on this rule builds the series here.
        /// The hints match the base ones plus BindingShapes.
        /// </summary>
        internal override void AddDataSeries(DataSeriesAdapterRunContext context, ShapeDataInfo data)
        {
            DataSeries dataSeries = new DataSeries();
            if (data.BindingX.HasPath())
                dataSeries.AddMemberPathHint(data.BindingX);

            if (data.BindingY.HasPath())
                dataSeries.AddMemberPathHint(data.BindingY);

            if (data.BindingValue.HasPath())
                dataSeries.AddMemberPathHint(data.BindingValue);

            if (data.BindingRadius.HasPath())
                dataSeries.AddMemberPathHint(data.BindingRadius);

            if (data.BindingFill.HasPath())
                dataSeries.AddMemberPathHint(data.BindingFill);

            if (data.BindingLabel.HasPath())
                dataSeries.AddMemberPathHint(data.BindingLabel);

            // The shapes path is the one hint the base rule does not add.
            if (data.BindingShapes.HasPath())
                dataSeries.AddMemberPathHint(data.BindingShapes);

            if (data.ScatterType == ScatterType.Unknown)
            {
                dataSeries.SuggestedSeries = DataSeriesType.Table;
            }
            else
                if (data.ScatterType == ScatterType.Point)
                {
                    // Point data repeats the base thresholds. With defaults, 600 points with a
                    // fill path but no radius give ScatterArea titled by the fill path, and 20000
                    // points give Column whatever the bindings.
                    if (data.PointsTotal <= SmallDataSourceThreshold)
                    {
                        // When there is less than 1000 items, we assume we need the best visualization experience
                        if (data.BindingRadius.HasPath())
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.Bubble;
                            dataSeries.Title = ResolveTitle(context, data.BindingRadius.Path);
                        }
                        else if (data.BindingFill.HasPath())
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.ScatterArea;
                            dataSeries.Title = ResolveTitle(context, data.BindingFill.Path);
                        }
                        else if (data.BindingValue.HasPath())
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.Pie;
                            dataSeries.Title = ResolveTitle(context, data.BindingValue.Path);
                        }
                        else
                        {
                            if (MonotonicCheckAmount == 0 || data.ItemsTotal <= MonotonicCheckAmount)
                            {
                                // Check for linearity over all items (IsMonotonic would scan none for 0)
                                if (data.Analyzer.IsMonotonic(data.Provider, data.BindingX.Path, data.ItemsTotal) ||
                                    data.Analyzer.IsMonotonic(data.Provider, data.BindingY.Path, data.ItemsTotal))
                                {
                                    dataSeries.SuggestedSeries = DataSeriesType.Line;
                                }
                                else
                                {
                                    dataSeries.SuggestedSeries = DataSeriesType.Scatter;
                                }
                            }
                            else
                            {
                                dataSeries.SuggestedSeries = DataSeriesType.Scatter;
                            }
                            dataSeries.Title = ResolveCombinedTitle(context, data.BindingX.Path, data.BindingY.Path);
                        }
                    }
                    else if (data.PointsTotal <= HugeDataSourceThreshold)
                    {
                        // When there is less than 10000 items, we assume da need a column chart (that supports only one unit segment
                        if (data.BindingFill.HasPath())
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.ScatterArea;
                            dataSeries.Title = ResolveTitle(context, data.BindingFill.Path);
                        }
                        else if (data.BindingValue.HasPath())
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.Pie;
                            dataSeries.Title = ResolveTitle(context, data.BindingValue.Path);
                        }
                        else
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.Column;
                            dataSeries.Title = ResolveCombinedTitle(context, data.BindingX.Path, data.BindingY.Path);
                        }
                    }
                    else
                    {
                        dataSeries.SuggestedSeries = DataSeriesType.Column;
                        dataSeries.Title = ResolveCombinedTitle(context, data.BindingX.Path, data.BindingY.Path);
                    }
                }
                else
                    if (data.ScatterType == ScatterType.Polyline)
                    {
                        // Polyline and Polygon set no title, so the title passed to
                        // ExpandCamelCasedWords below is whatever the new DataSeries already
                        // holds.
                        dataSeries.SuggestedSeries = DataSeriesType.Polyline;
                    }
                    else
                        if (data.ScatterType == ScatterType.Polygon)
                        {
                            dataSeries.SuggestedSeries = DataSeriesType.Polygon;
                        }
            dataSeries.SuggestedPrimaryAxis = DataSeriesAxisType.Linear;
            dataSeries.SuggestedSecondaryAxis = DataSeriesAxisType.Linear;
            // As in the base rule, both axes are suggested as Linear, and the title is camel-case
            // expanded before the series is registered together with this rule.
            dataSeries.Title = context.Analyzer.ExpandCamelCasedWords(dataSeries.Title);

            context.AddDataSeries(dataSeries, this);
        }
    }
}
