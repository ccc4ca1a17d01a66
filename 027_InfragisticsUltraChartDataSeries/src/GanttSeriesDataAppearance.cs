using System;

namespace Infragistics.UltraChart.Data.Series
{
	/// <summary>
	/// Presents the appearance for a GanttSeries.
	/// </summary>
	public class GanttSeriesDataAppearance : SeriesDataAppearance
	{
		#region Data Binding Columns

		#region StartTimeColumn
       
		/// <summary>
		/// Left null until set; null means the start time is not bound to a column.
		/// </summary>
		string _StartTimeColumn;

		/// <summary>
		/// Binds the start time values for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesDateTimeDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string StartTimeColumn
		{
			get
			{
				return _StartTimeColumn;
			}
			set
			{
                _StartTimeColumn = value;

			}
		}

		#region EndTimeColumn

		/// <summary>
		/// Left null until set; null means the end time is not bound to a column.
		/// </summary>
		string _EndTimeColumn;

		/// <summary>
		/// Binds the end time values for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesDateTimeDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string EndTimeColumn
		{
			get
			{
				return _EndTimeColumn;
			}
			set
			{
                _EndTimeColumn = value;

			}
		}

		#region TimeEntryIDColumn

		/// <summary>
		/// Left null until set; the IDs come from an Int32 column, as the editor shows.
		/// </summary>
		string _TimeEntryIDColumn;

		/// <summary>
		/// Binds the time entry IDs for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesInt32DataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string TimeEntryIDColumn
		{
			get
			{
				return _TimeEntryIDColumn;
			}
			set
			{
                _TimeEntryIDColumn = value;

			}
		}

		#region LinkToIDColumn

		/// <summary>
		/// Left null until set; this column holds the IDs of linked entries, also Int32.
		/// </summary>
		string _LinkToIDColumn;

		/// <summary>
		/// Binds the linked time entry IDs for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesInt32DataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string LinkToIDColumn
		{
			get
			{
				return _LinkToIDColumn;
			}
			set
			{
                _LinkToIDColumn = value;

			}
		}

		#region PercentCompleteColumn

		/// <summary>
		/// Left null until set; the values come from a numeric column.
		/// </summary>
		string _PercentCompleteColumn;

		/// <summary>
		/// Binds the percent complete values for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string PercentCompleteColumn
		{
			get
			{
				return _PercentCompleteColumn;
			}
			set
			{
                _PercentCompleteColumn = value;

			}
		}

		#region OwnerColumn

        /// <summary>
        /// Left null until set; the owner values come from a string column.
        /// </summary>
        string _OwnerColumn;

		/// <summary>
		/// Binds the owner values for the data points to this column.
		/// </summary>
		[System.ComponentModel.Editor("Infragistics.UltraChart.Resources.Editor.SeriesStringDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(System.Drawing.Design.UITypeEditor))]
		#endregion
		public string OwnerColumn
		{
			get
			{
				return _OwnerColumn;
			}
			set
			{
                _OwnerColumn = value;

			}
		}
		#endregion

		#region Constructor

		/// <summary>
		/// Constructs a new GanttSeriesDataAppearance.
		/// </summary>
		public GanttSeriesDataAppearance() : this(null)
		{		
		}

		/// <summary>
		/// Constructs a new GanttSeriesDataAppearance for the specified chart component.
		/// </summary>
		public GanttSeriesDataAppearance(Infragistics.UltraChart.Resources.IChartComponent chartComponent) : base(chartComponent)
		{
		}

		#endregion // Constructor
        
	}
}
