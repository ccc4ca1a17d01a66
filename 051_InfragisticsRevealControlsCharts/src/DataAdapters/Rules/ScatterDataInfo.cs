using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Charts.DataAdapters;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// Holds the member path hints and counts that a rule collects while inspecting the current
    /// data source.
    /// </summary>
    internal class ScatterDataInfo
    {
        #region Constructor
        public ScatterDataInfo(DataSeriesAdapterRunContext context)
        {
            Context = context;
            // When there is no data source, ItemsTotal stays 0, and GetDataInfo then returns null.
            Provider = context.GetCurrentDataSource();
            if (Provider != null)
                ItemsTotal = Provider.ActualCount;

            ScatterType = Rules.ScatterType.Unknown;

            BindingX     = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.XAxis };
            BindingY     = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.YAxis };
            BindingRadius = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Size };
            BindingFill  = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Color };
            BindingLabel = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.LabelsAxis };
            BindingValue = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Values };
            BindingGroup = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.GroupingAxis };
            BindingShapes = new DataSeriesMemberPathHint() { Intent = DataSeriesIntent.Special };
        }
        #endregion // Constructor

        // Public members

        /// <summary>
        /// The number of items in the data
        /// </summary>
        public int ItemsTotal { get; set; }

        /// <summary>
        /// Gets or sets the context
        /// </summary>
        public DataSeriesAdapterRunContext Context { get; set; }

        /// <summary>
        /// Gets the data analyzer
        /// </summary>
        public DataSeriesDataProviderAnalyzer Analyzer { get { return Context.Analyzer; } }

        /// <summary>
        /// Gets or sets the current data source
        /// </summary>
        public IDataSourceLocalDataProvider Provider { get; set; }

        /// <summary>
        /// Gets or sets the scatter type
        /// </summary>
        public ScatterType ScatterType
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the binding x
        /// </summary>
        public DataSeriesMemberPathHint BindingX { get; set; }

        /// <summary>
        /// Gets or sets the binding y
        /// </summary>
        public DataSeriesMemberPathHint BindingY { get; set; }

        /// <summary>
        /// Gets or sets the binding radius
        /// </summary>
        public DataSeriesMemberPathHint BindingRadius { get; set; }

        /// <summary>
        /// Gets or sets the binding fill
        /// </summary>
        public DataSeriesMemberPathHint BindingFill { get; set; }

        /// <summary>
        /// The label member path
        /// </summary>
        public DataSeriesMemberPathHint BindingLabel { get; set; }

        /// <summary>
        /// Gets or sets the binding values
        /// </summary>
        public DataSeriesMemberPathHint BindingValue { get; set; }

        /// <summary>
        /// Gets or sets the binding group
        /// </summary>
        public DataSeriesMemberPathHint BindingGroup { get; set; }

        /// <summary>
        /// Gets or sets the binding shapes
        /// </summary>
        public DataSeriesMemberPathHint BindingShapes { get; set; }

        #region Methods
        internal virtual void UpdateStringProps(List<string> propNames, string propFormat = null)
        {
            if (propNames == null || propNames.Count == 0)
                return;

            // Only empty bindings are filled, so the first call to set a path wins over later
            // calls.
            if (String.IsNullOrEmpty(BindingGroup.Path))
            {
                List<string> group = ShapeChartUtils.GetGroup(propNames);
                if (group.Count > 0)
                    BindingGroup.Update(group[0], propFormat);
            }
            if (String.IsNullOrEmpty(BindingLabel.Path))
            {
                List<string> label = ShapeChartUtils.GetLabel(propNames);
                if (label.Count > 0)
                    BindingLabel.Update(label[0], propFormat);
            }
        }

        internal virtual void UpdateCollectionProps(List<string> propNames, string propFormat = null)
        {
            if (propNames == null || propNames.Count == 0)
                return;

            if (String.IsNullOrEmpty(BindingShapes.Path))
            {
                var shapeProps = ShapeChartUtils.GetShapes(propNames);
                if (shapeProps != null && shapeProps.Count > 0)
                {
                    BindingShapes.Update(shapeProps[0], propFormat);
                }
            }
        }

        /// <summary>
        /// Mutates propNames: each leftover name given to a binding is removed from the list.
        /// </summary>
        internal virtual void UpdateNumericProps(List<string> propNames, string propFormat = null)
        {
            if (propNames == null || propNames.Count == 0)
                return;

            // The name-based matches are applied first; only the bindings still empty after that
            // take leftover names.
            BindingX.Update(ShapeChartUtils.GetX(propNames).ToArray(), propFormat);
            BindingY.Update(ShapeChartUtils.GetY(propNames).ToArray(), propFormat);
            BindingFill.Update(ShapeChartUtils.GetFill(propNames).ToArray(), propFormat);
            BindingRadius.Update(ShapeChartUtils.GetRadius(propNames).ToArray(), propFormat);
            BindingValue.Update(ShapeChartUtils.GetValue(propNames).ToArray(), propFormat);

            // Leftover names are taken from the end of the list in this order: X, Y, Value,
            // Radius, Fill. For example, with ["a","b"] and no name matches, X gets "b" and Y gets
            // "a".
            if (!BindingX.HasPath() && propNames.Count > 0)
            { // Take the last prop name
                int propNameCount = propNames.Count - 1;
                BindingX.Update(propNames[propNameCount], propFormat);
                propNames.RemoveAt(propNameCount);
            }
            if (!BindingY.HasPath() && propNames.Count > 0)
            {
                int propNameCount = propNames.Count - 1;
                BindingY.Update(propNames[propNameCount], propFormat);
                propNames.RemoveAt(propNameCount);
            }
            if (!BindingValue.HasPath() && propNames.Count > 0)
            {
                int propNameCount = propNames.Count - 1;
                BindingValue.Update(propNames[propNameCount], propFormat);
                propNames.RemoveAt(propNameCount);
            }

            if (!BindingRadius.HasPath() && propNames.Count > 0)
            {
                int propNameCount = propNames.Count - 1;
                BindingRadius.Update(propNames[propNameCount], propFormat);
                propNames.RemoveAt(propNameCount);
            }

            if (!BindingFill.HasPath() && propNames.Count > 0)
            {
                int propNameCount = propNames.Count - 1;
                BindingFill.Update(propNames[propNameCount], propFormat);
                propNames.RemoveAt(propNameCount);
            }

            // When names run out, X borrows the Radius, then Fill, then Value path, while Y tries
            // Value, then Fill, then Radius, so X and Y can share a member.
            if (!BindingX.HasPath())
            { // Not enough Xs?
                if (BindingRadius.HasPath())
                {
                    BindingX.Path = BindingRadius.Path;
                }
                else
                if (BindingFill.HasPath())
                {
                    BindingX.Path = BindingFill.Path;
                }
                else
                if (BindingValue.HasPath())
                {
                    BindingX.Path = BindingValue.Path;
                }
            }
            if (!BindingY.HasPath())
            {  // Not enough Ys ?
                if (BindingValue.HasPath())
                {
                    BindingY.Path = BindingValue.Path;
                }
                else
                if (BindingFill.HasPath())
                {
                    BindingY.Path = BindingFill.Path;
                }
                else
                if (BindingRadius.HasPath())
                {
                    BindingY.Path = BindingRadius.Path;
                }
            }
        }

        #endregion // Methods

        #region Internal Members

        /// <summary>
        /// Returns all string properties as a list
        /// </summary>
        public List<String> GetStringProperties()
        {
            List<String> list = new List<String>();
            foreach (var prop in Analyzer.GetAllStringProperties())
            {
                list.Add(prop);
            }
            return (list);
        }

        #endregion // Internal Members


    }

    /// <summary>
    /// Adds shape and point counts, which GetDataInfo fills in while walking the shapes.
    /// </summary>
    internal class ShapeDataInfo : ScatterDataInfo
    {
        public ShapeDataInfo(DataSeriesAdapterRunContext context)
            : base(context)
        {
            ShapesTotal = 0;
            ShapesPerRecord = 0;
            PointsPerShape = 0;
            PointsTotal = 0;
        }

        /// <summary>
        /// Gets or sets the shape count
        /// </summary>
        public int ShapesTotal { get; set; }

        /// <summary>
        /// Gets or sets the highest shape count found in a single record
        /// </summary>
        public int ShapesPerRecord { get; set; }

        /// <summary>
        /// Gets or sets the highest point count found in a single shape
        /// </summary>
        public int PointsPerShape { get; set; }

        /// <summary>
        /// Gets or sets the point count
        /// </summary>
        public int PointsTotal { get; set; }
    }
}
