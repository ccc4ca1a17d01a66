/*
 * Stores four column-name bindings (W, X, Y, Z) for a numeric series data appearance, and passes
 * an optional chart component to the SeriesDataAppearance base. Each binding has a string field, a
 * property, and a ShouldSerialize/Reset pair. The designer finds these methods through the
 * System.ComponentModel naming convention. It persists a binding only when its value is non-null
 * and non-empty. Reset puts back the empty string. Setters store whatever value is given,
 * including null, without validation or any call into the chart.
 */
using System.ComponentModel;
using System.Drawing.Design;

namespace Infragistics.UltraChart.Data.Series
{
    /// <summary>
    /// Presents the appearance for a NumericSeries.
    /// </summary>
    public class FourDimensionalNumericSeriesDataAppearance : SeriesDataAppearance
    {
        #region Constructor

        /// <summary>
        /// Constructs a new FourDimensionalNumericSeriesDataAppearance.
        /// </summary>
        public FourDimensionalNumericSeriesDataAppearance() : this(null)
        {		
        }

        /// <summary>
        /// Constructs a new FourDimensionalNumericSeriesDataAppearance for the specified chart component.
        /// </summary>
        public FourDimensionalNumericSeriesDataAppearance(Infragistics.UltraChart.Resources.IChartComponent chartComponent) : base(chartComponent)
        {
        }

        #endregion // Constructor

        #region ValueWColumn

        /// <summary>
        /// Starts as the empty string to match the DefaultValue attribute, so a newly built
        /// instance writes nothing for this binding.
        /// </summary>
        private string _ValueWColumn = "";

        /// <summary>
        /// Binds the W value for the data points to the specified column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [DefaultValue("")]
        public string ValueWColumn
        {
            get
            {
                return _ValueWColumn;
            }
            set
            {
                // Null is accepted and stored as is; ShouldSerializeValueWColumn treats it the
                // same as the empty string.
                _ValueWColumn = value;
            }
        }

        /// <summary>
        /// EditorBrowsableState.Never hides this from code completion, but the designer still finds
        /// it by name through the ShouldSerialize convention.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        protected virtual bool ShouldSerializeValueWColumn()
        {
            // The null test runs first so Length is never read on null. For example, null or ""
            // gives false, and "Amount" gives true.
            return ValueWColumn != null && ValueWColumn.Length > 0;
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        public virtual void ResetValueWColumn()
        {
            // Restores the field initializer's value, after which ShouldSerializeValueWColumn
            // returns false.
            ValueWColumn = "";
        }

        #endregion // ValueWColumn

        #region ValueXColumn

        /// <summary>
        /// Defaults to the empty string, like the other three bindings, so DefaultValue("") and the
        /// initial state agree.
        /// </summary>
        private string _ValueXColumn = "";

        /// <summary>
        /// Binds the X values for the data points to this column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [DefaultValue("")]
        public string ValueXColumn
        {
            get
            {
                return _ValueXColumn;
            }
            set
            {
                _ValueXColumn = value;
            }
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        protected virtual bool ShouldSerializeValueXColumn()
        {
            // Same rule as the W binding: persisted only when non-null and non-empty.
            return ValueXColumn != null && ValueXColumn.Length > 0;
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        public virtual void ResetValueXColumn()
        {
            // Resetting to the empty string rather than null keeps the getter's result equal to
            // the declared default.
            ValueXColumn = "";
        }

        #endregion // ValueXColumn

        #region ValueYColumn

        private string _ValueYColumn = "";

        /// <summary>
        /// Binds the Y values for the data points to this column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [DefaultValue("")]
        public string ValueYColumn
        {
            get
            {
                return _ValueYColumn;
            }
            set
            {
                _ValueYColumn = value;
            }
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        protected virtual bool ShouldSerializeValueYColumn()
        {
            // Same non-null, non-empty test as the other bindings; a null ValueYColumn is simply
            // not persisted.
            return ValueYColumn != null && ValueYColumn.Length > 0;
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        public virtual void ResetValueYColumn()
        {
            // Goes through the property setter, so the field and property stay the single source
            // of this value.
            ValueYColumn = "";
        }
        #endregion // ValueYColumn

        #region ValueZColumn

        private string _ValueZColumn = "";

        /// <summary>
        /// Binds the Z values for the data points to this column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [DefaultValue("")]
        public string ValueZColumn
        {
            get
            {
                return _ValueZColumn;
            }
            set
            {
                _ValueZColumn = value;
            }
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        protected virtual bool ShouldSerializeValueZColumn()
        {
            // Follows the same persistence rule as W, X and Y.
            return ValueZColumn != null && ValueZColumn.Length > 0;
        }

        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        public virtual void ResetValueZColumn()
        {
            // Returns the Z binding to its unbound default of the empty string.
            ValueZColumn = "";
        }
        #endregion // ValueZColumn
    }
}
