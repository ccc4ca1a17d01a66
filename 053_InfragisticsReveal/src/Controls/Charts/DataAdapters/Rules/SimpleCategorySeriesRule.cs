using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// Represents a rule that creates a data series from member paths that return simple string and numeric values.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class SimpleCategorySeriesRule : IDataSeriesAdapterRule
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="SimpleCategorySeriesRule"/> class.
        /// </summary>
        public SimpleCategorySeriesRule()
        {
            // create a late evaluating rule that can fallback on the
            // datetime or multicolumn rules
            this.Priority = 10;
            // Rows scanned when testing whether a field's values are distinct; passed to every
            // distinct lookup on the analyzer.
            this.DistinctCheckThreshold = 50000;
            // At most 30 rows gives columns; 31 or more gives lines, since the test in Evaluate is
            // strictly greater than.
            this.UseColumnThreshold = 30;
        }

        /// <summary>
        /// Gets or sets the priority.
        /// </summary>
        /// <value>
        /// The priority.
        /// </value>
        public int Priority { get; set; }

        /// <summary>
        /// Gets or sets the use column threshold.
        /// </summary>
        /// <value>
        /// The use column threshold.
        /// </value>
        public int UseColumnThreshold { get; set; }

        /// <summary>
        /// Gets or sets the distinct check threshold.
        /// </summary>
        /// <value>
        /// The distinct check threshold.
        /// </value>
        public int DistinctCheckThreshold { get; set; }

        /// <summary>
        /// Gets the primary axis labels string.
        /// </summary>
        /// <param name="context">The context.</param>
        public string GetPrimaryAxisLabelsString(DataSeriesAdapterRunContext context)
        {
            // Delegates to the static helper so Evaluate and this method pick the same category
            // field.
            return SimpleCategorySeriesRule.GetPrimaryAxisLabelsStringHelper(context.Analyzer, this.DistinctCheckThreshold);
            }

        /// <summary>
        /// Gets the primary axis labels string.
        /// </summary>
        /// <param name="context">The context.</param>
        public string[] GetPrimaryAxisLabelsStrings(DataSeriesAdapterRunContext context)
        {


            DataSeriesDataProviderAnalyzer analyzer = context.Analyzer;
            // check for ones that are tagged by convention
            string[] paths = analyzer.GetAllPropertiesWithIntent(DataSeriesIntent.AxisLabelValue.ToString());

            // Fields tagged with the axis-label intent win outright; none of the type-based
            // lookups run.
            if (paths.Length > 0)
            {
                return paths;
            }

            string[] stringPaths = analyzer.GetAllStringProperties();
            string[] datePaths = analyzer.GetAllDateTimeProperties();
            string[] numericPaths = analyzer.GetAllDistinctMonotonicNumericProperties(this.DistinctCheckThreshold);
            // A set so a field found by more than one lookup appears once; its enumeration order
            // is not guaranteed to match insertion order.
            HashSet<string> paths2 = new HashSet<string>();
            foreach (string s in stringPaths)
            {
                paths2.Add(s);
            }

            foreach (string s in datePaths)
            {
                paths2.Add(s);
            }

            foreach (string s in numericPaths)
            {
                paths2.Add(s);
            }

            // Excluded fields are still offered as label candidates, after the included ones.
            stringPaths = analyzer.GetAllExcludedStringProperties();
            datePaths = analyzer.GetAllExcludedDateTimeProperties();
            numericPaths = analyzer.GetAllExcludedDistinctMonotonicNumericProperties(this.DistinctCheckThreshold);
            foreach (string s in stringPaths)
            {
                paths2.Add(s);
            }

            foreach (string s in datePaths)
            {
                paths2.Add(s);
            }

            foreach (string s in numericPaths)
            {
                paths2.Add(s);
            }

            // Copies the set into an array; the count fixes the size, so the index never overruns
            // it.
            paths = new string[paths2.Count];
            int i = 0;
            foreach (var item in paths2)
            {
                paths[i] = item;
                i++;
            }
            return paths;
        }

        /// <summary>
        /// Order of preference: tagged field, distinct string, distinct date, distinct increasing
        /// number, then any string. Returns null if none of these exist.
        /// </summary>
        internal static string GetPrimaryAxisLabelsStringHelper(DataSeriesDataProviderAnalyzer analyzer, int distinctCheckThreshold)
        {
            // check for ones that are tagged by convention
            string[] paths = analyzer.GetAllPropertiesWithIntent(DataSeriesIntent.AxisLabelValue.ToString());

            if (paths.Length > 0)
            {
                // Only the first tagged field is used as the category.
                return paths[0];
            }

            // hardcode this so it can be uniform across widgets, for now
            string path = analyzer.GetFirstDistinctStringProperty(distinctCheckThreshold);

            // look for date time properties that are distinct
            // the series adapter rule that does columns
            // uses alternate logic here
            if (path == null)
            {
                path = analyzer.GetFirstDistinctDateTimeProperty(distinctCheckThreshold);
            }

            // look for numeric properties that are distinct and monotonic (increasing)
            if (path == null)
            {
                path = analyzer.GetFirstDistinctMonotonicNumericProperty(distinctCheckThreshold);
            }

            // check for first<any> properties
            // the series adapter rule that does columns
            // doesn't use this, but we will for this rule
            if (path == null)
            {
                // Last resort accepts a string field with repeated values, so categories may not
                // be unique.
                path = analyzer.GetFirstStringProperty();
            }
            return path;
        }

        internal static string GetCategoryString(DataSeriesAdapterRunContext context, int distinctCheckThreshold)
        {
            return SimpleCategorySeriesRule.GetPrimaryAxisLabelsStringHelper(context.Analyzer, distinctCheckThreshold);
        }

        /// <summary>
        /// Evaluates the specified context to create <see cref="DataSeries"/> through <see cref="DataSeriesAdapterRunContext.AddDataSeries"/>.
        /// </summary>
        /// <param name="context">The context.</param>
        public void Evaluate(DataSeriesAdapterRunContext context)
        {
            // May be null when the data has no usable label field; the series still get an
            // axis-label hint with that null path.
            string categoryString = SimpleCategorySeriesRule.GetCategoryString(context, this.DistinctCheckThreshold);

            // no category case:
            string[] numericPaths = null;

            // check for ones that are tagged by convention
            string[] paths = context.Analyzer.GetAllPropertiesWithIntent(DataSeriesIntent.PrimarySeriesValue.ToString());

            // Tagged value fields replace the numeric scan entirely, even if some are not numeric.
            if (paths.Length > 0)
            {
                numericPaths = paths;
            }

            // if no tagged paths, get all the numeric ones
            if (numericPaths == null)
            {
                numericPaths = context.Analyzer.GetAllNumericProperties();
            }

            // no properties found to create series:
            if (numericPaths == null || numericPaths.Length == 0 )
            {
                // Empty data shape: no series are added and the context is left unchanged.
                return;
            }

            // go through the list:
            var currentSource = context.GetCurrentDataSource();
            int count = currentSource.ActualCount;
            for (int i = 0; i < numericPaths.Length; i++)
            {
                // The category field is not charted as a value unless it is the only candidate, so
                // a source whose one field is both still yields a series.
                if (numericPaths[i] == categoryString && numericPaths.Length > 1)
                {
                    continue;
                }

                string[] pathsArray = new string[1];
                pathsArray[0] = numericPaths[i];
                // A null title falls back to the field name with camel-cased words split, e.g.
                // "UnitPrice" to "Unit Price".
                string title = context.Analyzer.GetTitleString(null, pathsArray);
                DataSeries series = new DataSeries();

                series.AddMemberPathHint(new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.PrimarySeriesValue, Path = numericPaths[i] });
                series.AddMemberPathHint(new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.AxisLabelValue, Path = categoryString });
                
                // Uses the current source's row count, so the same fields can give columns for
                // small data and lines for large.
                if (count > this.UseColumnThreshold)
                {
                    series.SuggestedSeries = DataSeriesType.Line;
                }
                else
                {
                    series.SuggestedSeries = DataSeriesType.Column;
                }
                // Must run after the type is chosen and before the series is added, so the context
                // only receives a type it accepts.
                this.FallbackTypeIfUnsupported(series, context);

                series.SuggestedPrimaryAxis = DataSeriesAxisType.Category;
                series.SuggestedSecondaryAxis = DataSeriesAxisType.Linear;
                series.Name = numericPaths[i];
                if (title != null)
                {
                    series.Title = title;
                }
                else
                {
                    series.Title = numericPaths[i];
                    series.Title = context.Analyzer.ExpandCamelCasedWords(series.Title);
                }
                context.AddDataSeries(series, this);
            } // end numeric for-loop
        }

        /// <summary>
        /// Tries types in a fixed order until the context accepts one. If none is accepted, the
        /// series ends as Line even though that was rejected.
        /// </summary>
        private void FallbackTypeIfUnsupported(DataSeries series, DataSeriesAdapterRunContext context)
        {
            if (context.HasValidType(series) == false)
            {
                series.SuggestedSeries = DataSeriesType.Line;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.Column;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.Area;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.Spline;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.SplineArea;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.StepLine;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.StepArea;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.Point;
                if (context.HasValidType(series))
                {
                    return;
                }
                series.SuggestedSeries = DataSeriesType.Waterfall;
                if (context.HasValidType(series))
                {
                    return;
                }
                // no luck with anything, shouldn't get here
                series.SuggestedSeries = DataSeriesType.Line;
            }
        }
    }
}
