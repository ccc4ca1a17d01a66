using System.ComponentModel;
using System.Drawing.Design;

namespace Infragistics.UltraChart.Data.Series
{
    /// <summary>
    /// Presents the appearance for a NumericTimeSeries.
    /// </summary>
    public class NumericTimeSeriesDataAppearance : SeriesDataAppearance
    {
        #region Constructor

        /// <summary>
        /// Constructs a new NumericTimeSeriesDataAppearance.
        /// </summary>
        public NumericTimeSeriesDataAppearance() : this(null)
        {		
        }

        /// <summary>
        /// Constructs a new NumericTimeSeriesDataAppearance for the specified chart component.
        /// </summary>
        public NumericTimeSeriesDataAppearance(Infragistics.UltraChart.Resources.IChartComponent chartComponent) : base(chartComponent)
        {
        }

        #endregion // Constructor

        #region ValueColumn

        /// <summary>
        /// Null means the value column is not bound.
        /// </summary>
        private string _ValueColumn = null;

        /// <summary>
        /// Binds the Y values for the data points to this column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        public string ValueColumn
        {
            get
            {
                return _ValueColumn;
            }
            set
            {
                _ValueColumn = value;
            }
        }

        #endregion // ValueColumn

        #region TimeValueColumn

        /// <summary>
        /// Null means the time column is not bound; the values come from a DateTime column.
        /// </summary>
        private string _TimeValueColumn = null;

        /// <summary>
        /// Binds the time values for the data points to this column.
        /// </summary>
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesDateTimeDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        public string TimeValueColumn
        {
            get
            {
                return _TimeValueColumn;
            }
            set
            {
                _TimeValueColumn = value;
            }
        }
        #endregion // TimeValueColumn
    }
}
