/*
 * Scans the current data source to decide whether its records are plain points or carry
 * collections of shapes made of points, and turns that finding into one suggested chart series.
 * Evaluate calls GetDataInfo, which binds member paths on a ShapeDataInfo from the analyzer's
 * property names on the first record. It then walks shape and point sub-providers to count shapes
 * and points and to settle a ScatterType. If a type was found, AddDataSeries picks the series kind
 * from PointsTotal against the size thresholds and from which bindings exist. Every GetSubProvider
 * push in the walk is matched by a PopSubProvider on the context.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Controls.DataSource;
using System.Collections;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// A rule to detect and suggest common scatter type series (like Line, Area, Pie etc.)
    /// </summary>
    [global::System.Runtime.CompilerServices.DontHideAttribute(), global::System.Runtime.CompilerServices.DontObfuscateAttribute()]
    public class ScatterDataRule : PriorityDataRule
    {

        /// <summary>
        /// Constructs a new instance of ScatterDataRule
        /// </summary>
        public ScatterDataRule() : base()
        {
            // Defaults are priority 10, a monotonic scan limited to sources of at most 1000 items,
            // and PointsTotal cut-offs of 1000 (small) and 10000 (huge), which AddDataSeries uses.
            this.Priority = 10;
            this.MonotonicCheckAmount = 1000;
            this.SmallDataSourceThreshold = 1000;
            this.HugeDataSourceThreshold = 10000;
        }

        #region Public members

        /// <summary>
        /// The number of items that should be checked when checking monotonicity. Use 0 (zero) for all items
        /// </summary>
        public int MonotonicCheckAmount { get; set; }

        /// <summary>
        /// Gets or sets the treshold for small sized data (when for example populating combined properties as label bindings, when to use
        /// the column chart based on the data)
        /// </summary>
        public int SmallDataSourceThreshold { get; set; }

        /// <summary>
        /// Gets or sets the treshold for huge sized data (to determing whether using Pie/Column vs. Scatter will render large data)
        /// </summary>
        public int HugeDataSourceThreshold { get; set; }

        #endregion // Public Members

        #region Overrides

        /// <summary>
        /// Performs the analysis for this rule. If success, may return a data series that
        /// suggests ways to load the data from the current context
        /// </summary>
        /// <param name="context">The data series adapter context</param>
        public override void Evaluate(DataSeriesAdapterRunContext context)
        {
            // GetDataInfo returns null for an empty source and may leave ScatterType as Unknown;
            // in either case this rule adds no series.
            ShapeDataInfo d = GetDataInfo(context);
            if (d != null && d.ScatterType != ScatterType.Unknown)
            {
                AddDataSeries(context, d);
            }
        }
        #endregion // Overrides

        #region Private methods

        /// <summary>
        /// Asks the analyzer for a display title of the single path and falls back to the raw path
        /// text when it has none.
        /// </summary>
        internal virtual string ResolveTitle(DataSeriesAdapterRunContext context, string path)
        {
            string sTitle = context.Analyzer.GetTitleString(null, new string[] { path });
            if (sTitle == null)
                sTitle = path;
            return sTitle;
        }

        /// <summary>
        /// First tries one combined analyzer title joined by " vs ". Otherwise it joins the
        /// separate titles, so paths Price and Volume without analyzer titles give "Price vs
        /// Volume" before the camel-case expansion in AddDataSeries.
        /// </summary>
        internal virtual string ResolveCombinedTitle(DataSeriesAdapterRunContext context, string xPath, string yPath)
        {
            string sTitle = context.Analyzer.GetTitleStringWithSeparator(null, new string[] { xPath, yPath }, " vs ");
            if (sTitle != null)
                return sTitle;

            string xTitle = ResolveTitle(context, xPath);
            string yTitle = ResolveTitle(context, yPath);
            return xTitle + " vs " + yTitle;
        }

        /// <summary>
        /// Adds a member path hint only for bindings that received a path, then chooses the series
        /// type. Up to SmallDataSourceThreshold points, the first of Radius, Fill and Value present
        /// wins (Bubble, ScatterArea, Pie), and plain X/Y fall to Line or Scatter. Up to
        /// HugeDataSourceThreshold, Fill or Value still win, else Column. Beyond that it is always
        /// Column. With defaults, 800 points and a radius path give Bubble, and 5000 points with
        /// only X and Y give Column.
        /// </summary>
        internal virtual void AddDataSeries(DataSeriesAdapterRunContext context, ShapeDataInfo data)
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

            // An Unknown type yields a Table suggestion, and no title is set in this branch.
            if (data.ScatterType == ScatterType.Unknown)
            {
                dataSeries.SuggestedSeries = DataSeriesType.Table;
            }
            else
                if (data.PointsTotal <= SmallDataSourceThreshold)
            {
                // When there is less than 1000 items, we assume we need the best visualization experience
                if (data.BindingRadius.HasPath())
                {
                    // The title follows the binding that decided the series type, here the radius
                    // path.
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
                    // Sources larger than a nonzero MonotonicCheckAmount skip the monotonic scan and go
                    // straight to Scatter.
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
                    // Line and Scatter both take the combined X vs Y title.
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
                // Above HugeDataSourceThreshold the bindings are not consulted and Column is
                // always suggested.
                dataSeries.SuggestedSeries = DataSeriesType.Column;
                dataSeries.Title = ResolveCombinedTitle(context, data.BindingX.Path, data.BindingY.Path);
            }
            // Both axes are always suggested as Linear, whatever series was picked.
            dataSeries.SuggestedPrimaryAxis = DataSeriesAxisType.Linear;
            dataSeries.SuggestedSecondaryAxis = DataSeriesAxisType.Linear;
            // Camel-case expansion runs on whichever title was chosen, including when no branch
            // set a title.
            dataSeries.Title = context.Analyzer.ExpandCamelCasedWords(dataSeries.Title);

            // Registers the finished series with the context together with this rule instance.
            context.AddDataSeries(dataSeries, this);
        }

        /// <summary>
        /// Builds the binding and counting picture for the current source. The first record drives
        /// all path detection; later records add shape and point counts and can still settle the
        /// type. Returns null when the source has no items.
        /// </summary>
        internal ShapeDataInfo GetDataInfo(DataSeriesAdapterRunContext context)
        {
            ShapeDataInfo data = new ShapeDataInfo(context);
            if (data.ItemsTotal == 0)
                return null;

            // Without a shapes binding the loop stops after the first record (see the break
            // below), so only sources with shapes are walked record by record.
            for (int i = 0; i < data.ItemsTotal; i++)
            {
                object item = data.Provider.GetItemAtIndex(i);
                if (i == 0)
                {
                    // NUM PROPS
                    List<String> numericProps = ToList(context.Analyzer.GetAllNumericProperties());
                    List<String> stringProps = ToList(context.Analyzer.GetAllStringProperties());
                    // The lists are fresh copies because UpdateNumericProps removes names as it
                    // assigns them. Assuming the name-based lookups bind nothing, numeric names
                    // [A, B] give X = B and Y = A, while Value, Radius and Fill stay empty.
                    data.UpdateNumericProps(numericProps);
                    // Group and label are filled only while still empty, each from the first name
                    // the lookup returns.
                    data.UpdateStringProps(stringProps);

                    // A ShapeType property on the first record can preset the type. Only a
                    // Maps.ShapeType value is converted; any other value leaves it Unknown.
                    if (data.Analyzer.GetAllPropertiesWithName("ShapeType").Length > 0)
                    {
                        object oShapeType = data.Provider.GetItemValue(item, "ShapeType");
                        if (oShapeType is Maps.ShapeType)
                            data.ScatterType = ShapeChartUtils.GetScatterType((Maps.ShapeType)oShapeType);
                    }

                    // The fields collection is looked up as Fields, then as fields, and only the
                    // first matching property is used.
                    string[] fieldProps = data.Analyzer.GetAllPropertiesWithName("Fields");
                    if (fieldProps.Length == 0)
                        fieldProps = data.Analyzer.GetAllPropertiesWithName("fields");
                    if (fieldProps.Length > 0)
                    {
                        // Field names and types are read from companion properties on the same
                        // record, again trying the capitalized name first.
                        if (data.Provider.GetItemValue(item, fieldProps[0]) is IEnumerable)
                        {
                            List<string> fieldsNames = data.Provider.GetItemValue(item, "FieldsNames") as List<string>;
                            if (fieldsNames == null)
                                fieldsNames = data.Provider.GetItemValue(item, "fieldsNames") as List<string>;
                            List<string> fieldsTypes = data.Provider.GetItemValue(item, "FieldsTypes") as List<string>;
                            if (fieldsTypes == null)
                                fieldsTypes = data.Provider.GetItemValue(item, "fieldsTypes") as List<string>;
                            // Both lists must exist. Names are paired with types by index, so a
                            // names list shorter than the types list would throw
                            // ArgumentOutOfRangeException.
                            if (fieldsTypes != null && fieldsNames != null)
                            {
                                numericProps = new List<string>();
                                stringProps = new List<string>();
                                for (int i2 = 0; i2 < fieldsTypes.Count; i2++)
                                {
                                    // Only the exact type text "string" counts as text; any other
                                    // type, for example "number", is treated as numeric.
                                    if (fieldsTypes[i2] == "string")
                                        stringProps.Add(fieldsNames[i2]);
                                    else
                                        numericProps.Add(fieldsNames[i2]);
                                }
                                // These names are passed with fieldProps[0] + "[NAME]" as the
                                // format, e.g. Fields[NAME] for a property called Fields. Group
                                // and label are only taken here if the first pass left them empty.
                                data.UpdateNumericProps(numericProps, fieldProps[0] + "[NAME]");
                                data.UpdateStringProps(stringProps, fieldProps[0] + "[NAME]");
                            }
                        }
                    }

                    // The shapes binding comes from object-valued properties and is set once, from
                    // the first match, only while still empty. It decides which branch each record
                    // takes below.
                    List<String> objectProps = ToList(context.Analyzer.GetAllObjectProperties());
                    data.UpdateCollectionProps(objectProps);
                }

                // BindingShapes is fixed after the first record, so every record takes the same
                // branch.
                if (data.BindingShapes.HasPath())
                {
                    object shapes = data.Provider.GetItemValue(item, data.BindingShapes.Path);
                    // A null or non-collection value skips the record without pushing a
                    // sub-provider, so no pop is due.
                    if (shapes != null && context.Analyzer.IsCollection(shapes))
                    {
                        // Calculate shape connection type from data
                        // Estimate how many shapes we have
                        data.ShapesPerRecord = Math.Max(data.Provider.ActualCount, data.ShapesPerRecord);
                        data.ShapesTotal += data.Provider.ActualCount;

                        // Pushes a sub-provider that must be popped after the loop; the pop at the
                        // end of the loop, or the one for an empty collection, balances this push.
                        IDataSourceLocalDataProvider shapesProvider = context.GetSubProvider(shapes, data.BindingShapes.Path);
                        // An empty shapes collection still reaches the pop in the else branch
                        // below.
                        if (shapesProvider.ActualCount > 0)
                        {
                            for (int j = 0; j < shapesProvider.ActualCount; j++)
                            {
                                object shape = shapesProvider.GetItemAtIndex(j);
                                // Shapes that are not collections are skipped and push nothing.
                                if (shape != null && context.Analyzer.IsCollection(shape))
                                {
                                    // calculate point count per shape
                                    data.PointsPerShape = Math.Max(shapesProvider.ActualCount, data.PointsPerShape);
                                    data.PointsTotal += shapesProvider.ActualCount;

                                    // The points sub-provider is named by the shape index, for
                                    // example "[2]" for the third shape.
                                    IDataSourceLocalDataProvider pointsProvider = context.GetSubProvider(shape, "[" + j + "]");
                                    int pointsCount = pointsProvider.ActualCount;
                                    if (pointsCount > 0)
                                    {
                                        // Only the first shape of the first record may re-bind X
                                        // and Y, and only when it has points; if that shape is
                                        // empty this retry never happens.
                                        if (i == 0 && j == 0)
                                        {
                                            if (!data.BindingX.HasPath() || !data.BindingY.HasPath())
                                            {
                                                List<string> numericProps = ToList(context.Analyzer.GetAllNumericProperties());
                                                // With a shapes path named Shapes, the format
                                                // becomes Shapes[0][0].NAME.
                                                string fieldNamePath = data.BindingShapes.Path + "[0][0].NAME"; // The .Name property is used when specifying fields on the shape
                                                data.UpdateNumericProps(numericProps, fieldNamePath);
                                            }
                                        }

                                        // The first shape with points settles the type; once it is
                                        // set, later shapes and records leave it alone.
                                        if (data.ScatterType == ScatterType.Unknown)
                                        {
                                            // A shape with a single point makes the type Point.
                                            if (pointsProvider.ActualCount == 1)
                                            {
                                                data.ScatterType = ScatterType.Point;
                                            }
                                            else
                                            {
                                                System.Windows.Point p1 = ToPoint(pointsProvider.GetItemAtIndex(0));
                                                System.Windows.Point p2 = ToPoint(pointsProvider.GetItemAtIndex(pointsCount - 1));
                                                // A shape whose first and last points match is
                                                // closed and counts as Polygon, else Polyline.
                                                // ToPoint gives NaN coordinates for non-Point items,
                                                // and NaN never equals NaN, so such shapes always
                                                // become Polyline.
                                                if (p1.X == p2.X && p1.Y == p2.Y)
                                                    data.ScatterType = ScatterType.Polygon;
                                                else
                                                    data.ScatterType = ScatterType.Polyline;
                                            }
                                        }

                                    }
                                    // This pop balances the push of the points sub-provider.
                                    context.PopSubProvider();
                                }
                            }
                            // Pops the shapes sub-provider pushed before the loop.
                            context.PopSubProvider();

                            // This fallback applies when no shape of this record settled the type,
                            // for example when every shape was empty or not a collection.
                            if (data.ScatterType == ScatterType.Unknown)
                            {
                                // The Value binding is checked after the Point test and overrides
                                // it with Polyline.
                                if (data.PointsTotal == data.ItemsTotal || data.ShapesPerRecord == 1)
                                {
                                    data.ScatterType = ScatterType.Point;
                                }
                                if (data.BindingValue.HasPath())
                                {
                                    data.ScatterType = ScatterType.Polyline;
                                }
                            }

                        }
                        else
                            context.PopSubProvider();
                    }
                }
                else
                {
                    // Since there is no shapes property, we assume this is just a collection of points
                    data.PointsTotal = data.ItemsTotal;
                    // For example, 250 plain records give PointsTotal 250, which falls under the
                    // default SmallDataSourceThreshold.
                    if (data.ScatterType == ScatterType.Unknown)
                    {
                        if (data.BindingX.HasPath() && data.BindingY.HasPath())
                            data.ScatterType = ScatterType.Point;
                    }
                    else
                    {
                        // A type preset from ShapeType is cleared for data without a shapes
                        // binding, so Evaluate adds no series for it.
                        data.ScatterType = ScatterType.Unknown;
                    }
                    // Stops after the first record; later checks such as monotonicity query the
                    // analyzer over all items instead.
                    break;
                }
            }
            // ScatterType may still be Unknown here, and Evaluate checks for that.
            return data;
        }

        /// <summary>
        /// Converts a point item for the closed-shape test; null and any non-Point value become
        /// (NaN, NaN).
        /// </summary>
        private System.Windows.Point ToPoint(object p)
        {
            if (p != null )
            {
                if (p is System.Windows.Point)
                    return (System.Windows.Point)p;
                return new System.Windows.Point(Double.NaN, Double.NaN);
            }
            return new System.Windows.Point(Double.NaN, Double.NaN);
        }
        #endregion // Private methods
    }
}
