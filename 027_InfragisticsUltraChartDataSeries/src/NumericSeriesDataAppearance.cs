using System.ComponentModel;
using System.Drawing.Design;

using Infragistics.Win.UltraWinChart;

namespace Infragistics.UltraChart.Data.Series
{
    /// <summary>
    /// Presents the appearance for a NumericSeries.
    /// </summary>
    public class NumericSeriesDataAppearance : SeriesDataAppearance
    {
        #region Constructor

        /// <summary>
        /// Constructs a new NumericSeriesDataAppearance.
        /// </summary>
        public NumericSeriesDataAppearance() : this(null)
        {		
        }

        /// <summary>
        /// Constructs a new NumericSeriesDataAppearance for the specified chart component.
        /// </summary>
        public NumericSeriesDataAppearance(Infragistics.UltraChart.Resources.IChartComponent chartComponent) : base(chartComponent)
        {
        }

        #endregion // Constructor

        #region ValueColumn

        /// <summary>
        /// Null matches DefaultValue(null), so an unbound value column is not serialized.
        /// </summary>
        private string _ValueColumn = null;

        /// <summary>
        /// Binds the Y values for the data points to this column.
        /// </summary>		
        [Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(UITypeEditor))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [PersistenceMode(PersistenceMode.Attribute)]
        [NotifyParentPropertyAttribute(true)]
        [DefaultValue(null)]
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
    }
}
