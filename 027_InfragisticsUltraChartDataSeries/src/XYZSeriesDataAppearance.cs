using System.Drawing.Design;
using System.ComponentModel;

namespace Infragistics.UltraChart.Data.Series
{
	/// <summary>
	/// XYZSeriesDataAppearance derives from SeriesDataAppearance and provides data binding capabilities for bubble and scatter data appearance.
	/// </summary>
	/// <remarks>
	/// <P>Use the XYZSeriesDataAppearance object to provide user friendly data binding for bubble and scatter charts.  
	/// Data can easily be bound in the property editors, or in code using the ValueXColumn ValueYColumn and ValueZColumn properties.</P>
	/// <p>The XYZSeriesDataAppearance object also exposes a <see cref="SeriesDataAppearance.IconAppearance"/> property that allows 
	/// customization of various part of the icon appearance.  Furthermore, you may customize individual icons for specific 
	///data points using the SeriesDataAppearance <see cref="SeriesDataAppearance.DataPointCustomizations"/> property.</p>
	/// </remarks>
	public class XYZSeriesDataAppearance	: SeriesDataAppearance
	{	
		/// <summary>
		/// Initializes an instance of XYZSeriesDataAppearance.
		/// </summary>
		public XYZSeriesDataAppearance() : this(null)
		{
		}

		/// <summary>
		/// Initializes an instance of XYZSeriesDataAppearance.
		/// </summary>
		/// <param name="chartComponent">An <see cref="Resources.IChartComponent"/> implementation.</param>
		public XYZSeriesDataAppearance(Resources.IChartComponent chartComponent) : base(chartComponent) 
		{
		}

		#region ValueXColumn Property
		/// <summary>
		/// Specifies the name of the column, bound to Data Series, to be used as value for axis X.
		/// </summary>
		/// <remarks>
		/// This propertyis used to specify a data column, which will supply the value for the X coordinate. <br />
		/// A list of all columns bound to a Data Series - appears in property grid in design time and can be accessed in code. If ValueXColumn is converted
		/// to string, this list appears. The user can select name of the column he wants to use as value from this list. <br />
		/// </remarks>
		[Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", 
			typeof(System.Drawing.Design.UITypeEditor))]
		public string ValueXColumn
		{
			// Returns exactly the stored string, which may be null when no column has been chosen.
			get
			{
				return _ValueXColumn;
			}
			set
			{
				// The name is stored as given, with no check that the column exists or is numeric;
				// an empty, null or duplicate name is accepted here.
				_ValueXColumn = value;
			}
		}
		#endregion // ValueXColumn

		#region ValueYColumn Property

		/// <summary>
		/// Specifies the name of the column, bound to Data Series, to be used as value for axis Y.
		/// </summary>
		/// <remarks>This property is used to specify a data column, which will supply the value for the Y coordinate.</remarks>
		[Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", 
			typeof(System.Drawing.Design.UITypeEditor))]
		public string ValueYColumn
		{
			get
			{
				return _ValueYColumn;
			}
			set
			{
				// Stored without validation, as for ValueXColumn; the same column name may be used
				// for X and Y.
				_ValueYColumn = value;
			}
		}
		#endregion // ValueYColumn

		#region ValueZColumn Property
		/// <summary>
		/// Specifies the name of the column, bound to Data Series, to be used as value for axis Z.
		/// </summary>
		/// <remarks>This property is used to specify a data column, which will supply the value for the Z coordinate.</remarks>
		[Editor("Infragistics.UltraChart.Resources.Editor.SeriesNumericDataColumnEditor, Infragistics4.Win.UltraChart.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", 
			typeof(System.Drawing.Design.UITypeEditor))]
		public string ValueZColumn
		{
			// The Z column supplies a point's third value alongside X and Y, so it is read
			// independently of the other two.
			get
			{
				return _ValueZColumn;
			}
			set
			{
				// Stored without validation; the designer picker only offers numeric columns, but
				// code can assign any string.
				_ValueZColumn = value;
			}
		}
		#endregion // ValueZColumn

		/// <summary>
		/// No initializer, so a new instance starts with all three column names null until set in
		/// code or the property grid.
		/// </summary>
		private string _ValueXColumn;
		/// <summary>
		/// Each axis keeps its own field, so changing one column name never affects the other two.
		/// </summary>
		private string _ValueYColumn;
		private string _ValueZColumn;
	}
}
