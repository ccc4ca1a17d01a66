using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

#if !DVLEGACY
namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Contains properties describing a legend row.
	/// </summary>
	internal class DataLegendRowInfo : DataLegendRowBase
	{
		#region Public Properties

		public List<DataLegendRowCell> Columns { get; internal set; }

		public void OnColumns(Action<DataLegendRowCell> action)
		{
			if (Columns == null)
				return;

			for (int i = 0; i < Columns.Count; i++)
			{
				action(Columns[i]);
			}
		}

		#endregion //Public Properties

		#region Constructors

		#region Constructor
		/// <summary>
		/// Initializes a new instance of the <see cref="DataLegendRowInfo"/> class.
		/// </summary>
		public DataLegendRowInfo(DataLegendView view, bool isSummaryRow, bool isHeaderRow, bool isGroupRow, Int32 seriesIndex)
			: base(view, isSummaryRow, isHeaderRow, isGroupRow, seriesIndex)
		{
			this.SeriesValues = new Double[0];

			Columns = new List<DataLegendRowCell>();
			this.IsBadgeVisible = this.IsSeriesRow;
			this.RowMargin = new Thickness(0);
			this.BadgeMargin = new Thickness(0);
			this.TitleTextMargin = new Thickness(0);
			this.BadgeSize = new Size(0, 0);
			this.TitleTextSize = new Size(0, 0);

			if (this.IsSeriesRow)
			{
				this.TitleTextColor = view.GetDefaultTitleTextBrush();
				this.TitleTextStyle = view.GetDefaultTitleTextFont();
			}
			else if (this.IsSummaryRow)
			{
				var titleBrush = view.GetDefaultSummaryTextBrush();
				var titleFont = view.GetDefaultSummaryTextFont();
				this.TitleTextColor = titleBrush;
				this.TitleTextStyle = titleFont;
			}
			else if (this.IsGroupRow)
			{
				var titleBrush = view.GetDefaultGroupTextBrush();
				var titleFont = view.GetDefaultGroupTextFont();
				this.TitleTextColor = titleBrush;
				this.TitleTextStyle = titleFont;
			}
			else
			{
				var titleBrush = view.GetDefaultHeaderTextBrush();
				var titleFont = view.GetDefaultHeaderTextFont();
				this.TitleTextColor = titleBrush;
				this.TitleTextStyle = titleFont;
			}

			this.TitleTextBounds = Rect.Empty;
			this.BadgeBounds = Rect.Empty;
			this.BadgeShape = LegendItemBadgeShape.None;
			this.BadgeName = "None";
		}
		#endregion //Constructor

		#endregion //Constructors

		#region Public Properties
		public Boolean		IsBadgeVisible { get; set; }
		public String		SeriesTitle { get; internal set; }
		public Double[]		SeriesValues { get; internal set; }
		public DataLegendSeriesContext SeriesContext { get; internal set; }
		public String		TitleText { get; set; }
		public Brush TitleTextColor { get; set; }
		public FontInfo	TitleTextStyle { get; set; }
		public Size TitleTextSize { get; set; }
		public Thickness TitleTextMargin { get; set; }
		public String		GroupName { get; internal set; }
		public DataTemplate BadgeTemplate { get; set; }
		public Size	BadgeSize { get; set; }
		public Object BadgeContext { get; set; }
		public LegendItemBadgeShape BadgeShape { get; set; }
		public String		BadgeName { get; set; }
		public Thickness RowMargin { get; set; }
		public Thickness BadgeMargin { get; set; }
		public Rect			BadgeBounds { get; internal set; }
		public Rect TitleTextBounds { get; internal set; }

		#endregion //Public Properties
	}
}
#endif
