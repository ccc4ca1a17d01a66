/*
 * Shows an "Add filter" tile in the global filter area of a dashboard, colored from the dashboard
 * theme. It takes part in drag and drop but never accepts a drop and never highlights as a target.
 * The theme is resolved by id when the tile is built, and UpdateTheme can later replace it and
 * repaint.
 */
using Infragistics.ReportPlus.DashboardInternals;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	internal class RPEditorAddGlobalFilterCellInternal : RPEditorPivotAddCell
	{
		//Members
        private DashboardTheme theme;

        //Constructor
        public RPEditorAddGlobalFilterCellInternal(string contextId, string identifier,
			 ObjectBlock updateAction, ObjectBlock cellClickAction, string themeId,  WidgetViewDelegate dashboardDelegate)
			: base(contextId, identifier, false , false, updateAction, cellClickAction)
        {
            // The theme must be set before SetNormalState runs, because that method does nothing
            // while theme is null.
            this.theme = DashboardThemeManager.Manager(ContextId).GetTheme(themeId);

			SetBackgroundColor(theme.ResolveNativeColor(theme.DashboardBackgroundColor));

			// set normal state.
			SetNormalState();
		}

        //Methods
        protected override void SetNormalState()
        {
            // Runs only when the tile is not already in normal state and a theme is present. The
            // border is the foreground color with alpha 30 applied, and the text and icon use the
            // plain foreground color.
            if (!IsNormalState && theme != null)
			{
				IsNormalState = true;
				BorderView.SetBorderColor(ColorUtility.ApplyAlphaToNativeColor(30, theme.ResolveNativeColor(theme.ForegroundColor)));
				TextLabel.SetTextColor(theme.ResolveNativeColor(theme.ForegroundColor));
				IconView.IconColor = theme.ResolveNativeColor(theme.ForegroundColor);
				IconView.Render();
			}
        }

        /// <summary>
        /// The label is always the localized add-filter text, whatever data the base class binds.
        /// </summary>
        protected override void DataSet() {
            base.DataSet();
            
            // set the label
			TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddFilter));
      }

        /// <summary>
        /// Always returns false, so a drop on this tile is never taken as handled here.
        /// </summary>
        public override bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
        {
			// don't allow dropping on this item
			return false;
		}
		
        protected override bool CanDrop(string colName, DashboardDataType dataType, string dateAggregation, bool isPostCalculated, bool isXmlaMeasure, XmlaDimensionElement xmlaElement)
        {
			return false;	// never highlight ourselves
		}

        /// <summary>
        /// Repaints the background, border, text and icon without checking IsNormalState, so a
        /// theme change applies even mid-state. The icon is re-rendered to pick up the new color.
        /// </summary>
        public void UpdateTheme(DashboardTheme newtheme)
		{
			this.theme = newtheme;
			SetBackgroundColor(theme.ResolveNativeColor(theme.DashboardBackgroundColor));
			BorderView.SetBorderColor(ColorUtility.ApplyAlphaToNativeColor(30, theme.ResolveNativeColor(theme.ForegroundColor)));
			TextLabel.SetTextColor(theme.ResolveNativeColor(theme.ForegroundColor));
			IconView.IconColor = theme.ResolveNativeColor(theme.ForegroundColor);
			IconView.Render();
		}

        /// <summary>
        /// Measures a temporary label that has the same localized text in the regular body font.
        /// The result is its fitted width plus Padding20 and LargeHitSize, leaving room beside the
        /// text.
        /// </summary>
        public override double GetCalculatedWidth() {
            CPLabel l = new CPLabel(ContextId);
            string text = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddFilter);
            l.SetText(text);
            l.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            l.CalculateSizeToFit();
            return l.GetCalculatedWidth() + CurrentTheme.Padding20 + CurrentTheme.LargeHitSize;
        }
    }
}
