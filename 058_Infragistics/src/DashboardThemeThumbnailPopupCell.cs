using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ThumbnailParagraph;
using Infragistics.UI.Core;
using Infragistics.UI.Core.Extensions;
using System;

namespace Infragistics
{
	/// <summary>
	/// Popup list view cell to display theme previews.
	/// </summary>
	public class DashboardThemeThumbnailPopupCell : CPPopupListViewCellBase
	{
		private DashboardThemeThumbnail _thumbnail;
        int _borderWidth;

		public DashboardThemeThumbnailPopupCell(string contextId, string identifier)
			: base(contextId, identifier)
		{
			_thumbnail = new DashboardThemeThumbnail(contextId);
            // Read once at construction and used both for the selection frame and for the layout
            // insets in SizeChanged.
            _borderWidth = this.CurrentTheme.BorderWidth2;
			this.AddSubview(_thumbnail);
		}

		protected override void ProcessItem(CPPopupListItemBase item)
		{
			base.ProcessItem(item);

			// The cast throws for any item that is not a theme thumbnail item, which is the type
			// whose CreateNewCell builds this cell.
			DashboardThemeThumbnailPopupListItem theItem = (DashboardThemeThumbnailPopupListItem)item;
			
			_thumbnail.SetModel(theItem.DashboardID, theItem.Model);

			// The label shows the theme name from the manager, which falls back to the default
			// theme when the model's id is null or unknown.
			DashboardTheme theme = DashboardThemeManager.Manager(this.ContextId).GetTheme(theItem.Model.ThemeId);

            TextLabel.SetText(theme.ThemeName);
            TextLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

			this.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            SetSelectedBorderWidth(_borderWidth);
            SetSelectedBorderColor (ColorUtility.ConvertToNative (ColorUtility.TransitionAlpha(CurrentTheme.AccentColor.Color, DashboardTheme.OPACITY_60)));
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// 10% padding
			double p = (int)(Math.Min(w, h) * 0.10d);

			// Height of secondary label
			double l = TextLabel.CalculateSize(w);

			// Height of image
			double ht = h - (p * 2) - l - _borderWidth;

			// Example: w = 200, h = 175 gives p = (int)17.5 = 17; with a label height of 20 and a
			// border of 2, ht = 175 - 34 - 20 - 2 = 119 and wd = 200 - 34 - 2 = 164.
			double wd = w - p * 2 - _borderWidth;

			this.MeasureView(_thumbnail, p, p, wd, ht, 1);
            // The selection frame extends one border width past the thumbnail on every side.
            MeasureSelectedView(p - _borderWidth, p - _borderWidth, wd + _borderWidth * 2, ht + _borderWidth * 2, CurrentTheme.ItemCornerRadius);
            // The label sits half a padding below the thumbnail; (int)p / 2 truncates, so 17 gives
            // 8.
            this.MeasureView(TextLabel, p, ht + p + (int)p / 2, wd, l, 1);
		}
	}
}
