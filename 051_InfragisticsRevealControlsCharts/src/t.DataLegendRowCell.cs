using System;
using System.Windows;
using System.Windows.Media;

#if !DVLEGACY
namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Contains properties describing a legend cell.
	/// </summary>
	internal class DataLegendRowCell : DataLegendRowBase
	{
		#region ctor
		/// <summary>
		/// Initializes a new instance of the <see cref="DataLegendRowCell"/> class.
		/// </summary>
		public DataLegendRowCell(DataLegendView view, bool isSummaryRow, bool isHeaderRow, bool isGroupRow, Int32 seriesIndex)
			: base(view, isSummaryRow, isHeaderRow, isGroupRow, seriesIndex)
		{
			#region Init Defaults
			this.ValueOriginal = Double.NaN;
			this.LabelTextMargin = new Thickness(0);
			this.ValueTextMargin = new Thickness(0);
			this.UnitsTextMargin = new Thickness(0);
			this.LabelTextSize = new Size(0, 0);
			this.ValueTextSize = new Size(0, 0);
			this.UnitsTextSize = new Size(0, 0);
			this.UnitsTextAllowed = true;
			this.LabelTextAllowed = true;
			#endregion //Init Defaults

			if (this.IsSeriesRow)
			{
				#region Init Series Row
				this.LabelTextColor = view.GetDefaultTitleTextBrush();
				this.ValueTextColor = view.GetDefaultValueTextBrush();
				this.UnitsTextColor = view.GetDefaultUnitsTextBrush();
				this.LabelTextStyle = view.GetDefaultLabelTextFont();
				this.ValueTextStyle = view.GetDefaultValueTextFont();
				this.UnitsTextStyle = view.GetDefaultUnitsTextFont();
				#endregion //Init Series Row
			}
			else if (this.IsSummaryRow)
			{
				#region Init Summary Row
				var textBrush = view.GetDefaultSummaryTextBrush();
				var textFont = view.GetDefaultSummaryTextFont();
				this.LabelTextColor = textBrush;
				this.ValueTextColor = textBrush;
				this.UnitsTextColor = textBrush;
				this.LabelTextStyle = textFont;
				this.ValueTextStyle = textFont;
				this.UnitsTextStyle = textFont;
				#endregion Init Summary Row
			}
			else if (this.IsGroupRow)
			{
				#region Init Group Row
				var textBrush = view.GetDefaultGroupTextBrush();
				var textFont = view.GetDefaultGroupTextFont();
				this.LabelTextColor = textBrush;
				this.ValueTextColor = textBrush;
				this.UnitsTextColor = textBrush;
				this.LabelTextStyle = textFont;
				this.ValueTextStyle = textFont;
				this.UnitsTextStyle = textFont;
				#endregion Init Group Row
			}
			else
			{
				#region Init Header Row
				var textBrush = view.GetDefaultHeaderTextBrush();
				var textFont = view.GetDefaultHeaderTextFont();
				this.LabelTextColor = textBrush;
				this.ValueTextColor = textBrush;
				this.UnitsTextColor = textBrush;
				this.LabelTextStyle = textFont;
				this.ValueTextStyle = textFont;
				this.UnitsTextStyle = textFont;
				#endregion Init Header Row
			}

			this.LabelTextBounds = Rect.Empty;
			this.ValueTextBounds = Rect.Empty;
			this.UnitsTextBounds = Rect.Empty;
		}
		#endregion //ctor

		#region Public Properties

		public Int32 Index { get; internal set; }
		public DataAbbreviationMode ValueAbbreviation { get; internal set; }
		public Double ValueOriginal { get; internal set; }
		public String ValueMemberPath { get; internal set; }
		public String ValueMemberLabel { get; internal set; }
		public String LabelText { get; internal set; }
		public String ValueText	{ get; internal set; }
		public String UnitsText	{ get; internal set; }
		public Brush LabelTextColor { get; internal set; }
		public Brush UnitsTextColor { get; internal set; }
		public Brush ValueTextColor { get; internal set; }
		public FontInfo LabelTextStyle { get; internal set; }
		public FontInfo ValueTextStyle { get; internal set; }
		public FontInfo UnitsTextStyle { get; internal set; }
		public Thickness LabelTextMargin { get; internal set; }
		public Thickness ValueTextMargin { get; internal set; }
		public Thickness UnitsTextMargin { get; internal set; }
		public Size LabelTextSize { get; internal set; }
		public Size ValueTextSize { get; internal set; }
		public Size UnitsTextSize { get; internal set; }
		public Boolean UnitsTextAllowed { get; internal set; }
		public Boolean LabelTextAllowed { get; internal set; }
		public Rect LabelTextBounds	{ get; internal set; }
		public Rect ValueTextBounds	{ get; internal set; }
		public Rect UnitsTextBounds	{ get; internal set; }
		public Size LabelMaxSize { get; internal set; }
		public Size ValueMaxSize { get; internal set; }
		public Size UnitsMaxSize { get; internal set; }

		#endregion //Public Properties

		#region Methods
		public Boolean LabelTextHasDimensions()
		{
			return ((this.LabelTextSize.Width > 0) && (this.LabelTextSize.Height > 0));
		}
		public Boolean UnitsTextHasDimensions()
		{
			return ((this.UnitsTextSize.Width > 0) && (this.UnitsTextSize.Height > 0));
		}
		public Boolean ValueTextHasDimensions()
		{
			return ((this.ValueTextSize.Width > 0) && (this.ValueTextSize.Height > 0));
		}
		public Boolean LabelTextPlotable()
		{
			return (this.LabelText != null);
		}
		public Boolean UnitsTextPlotable()
		{
			return (this.UnitsText != null);
		}
		public Boolean ValueTextPlotable()
		{
			return ( (String.IsNullOrEmpty(this.ValueText) == false) &&
					 (this.ValueTextSize.Width > 0) &&
					 (this.ValueTextSize.Height > 0) );
		}
		public void ResetMaxSizes()
		{
			this.LabelMaxSize = new Size(0, 0);
			this.ValueMaxSize = new Size(0, 0);
			this.UnitsMaxSize = new Size(0, 0);
		}
		#endregion //Methods
	}
}
#endif //!DVLEGACY
