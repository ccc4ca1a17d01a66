/*
 * Shows a transparent error placeholder for a map, made of an alert icon, a wrapped message and an
 * optional centred help link, and lays them out in SizeChanged. SetText stores the full, short and
 * action texts and sets up the link, and ApplyTheme colours the labels. When the view is too short
 * for the icon plus the full message, SizeChanged switches to a compact layout with the short
 * text. A click then opens a popup holding a fresh MapErrorView with the same theme and texts.
 * That popup copy receives its popup id, so its help link can close the popup after opening the
 * help page.
 */
using Infragistics.Reveal;
using Reveal.Sdk;
using System;
using System.Runtime.CompilerServices;
using System.Linq;
using System.Windows;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class MapErrorView : CPInteractionView
	{
		//**********************************
		// instance variables
		//**********************************
		private CPLabel _shortTitleLabel;
		/// <summary>
		/// Full message, wrapped and centred, shown only when the icon, both margins and its
		/// wrapped height fit in the view's height.
		/// </summary>
		private CPLabel _titleLabel;
		/// <summary>
		/// Help link under the message, hidden when SetText gets a blank action text or the code
		/// runs embedded in the SDK.
		/// </summary>
		private CPGridViewItemCell _subtitleActionButton;
		private PathIconView _icon;
		/// <summary>
		/// Texts kept as given to SetText so ShowFullModeTooltip can copy them into the popup's
		/// view.
		/// </summary>
		private string _text;
		private string _shortText;
		private string _actionText;

		//**********************************
		// initializer
		//**********************************
		public MapErrorView(string contextId)
			: base(contextId)
		{
			// The same invisible colour is reused for the link button's background further down,
			// so neither this view nor the link paints a background.
			var invisibleColor = NativeColorUtility.ConvertIntToNativeColor(0); // transparent;
			SetBackgroundColor(invisibleColor);

			// Stays null for views not hosted in a popup, so their help link only opens the help
			// page.
			_popupId = null;

			_icon = new PathIconView(ContextId);
			_icon.OutlineOnly = false;
			_icon.SetIcon(EMIcons.Icons().GetErrorAlertIcon());
			AddSubview(_icon);

			_shortTitleLabel = new CPLabel(ContextId);
			_shortTitleLabel.SetTextAlignment(TextAlignment.Center);
			// Hidden until SizeChanged picks the compact layout.
			_shortTitleLabel.IsHidden = true;
			AddSubview(_shortTitleLabel);

			_titleLabel = new CPLabel(ContextId);
			_titleLabel.SetTextAlignment(TextAlignment.Center);
			_titleLabel.SetTextWrapping(true);
			AddSubview(_titleLabel);

			_subtitleActionButton = new CPGridViewItemCell(ContextId, CPTheme.ItemGuideStyleSmall, "x");
			_subtitleActionButton.TextLabel.SetTextAlignment(TextAlignment.Center);
			_subtitleActionButton.SetTextWrapping(false);
			_subtitleActionButton.SetBackgroundColor(invisibleColor);
			_subtitleActionButton.DisableBackgroundHighlights = true;
			AddSubview(_subtitleActionButton);
		}

        // need a way to set popup ID for the the tooltip we're showing
        // if we know it e.g. its currently being shown
        private string _popupId;

        /// <summary>
        /// Called by ShowFullModeTooltip on the popup's copy, with the id CPPopupManager returned.
        /// </summary>
        public void SetPopupId(string popupId)
        {
            _popupId = popupId;
        }

		private DashboardTheme _theme;

        public void SetTheme(DashboardTheme theme)
        {
            _theme = theme;
        }

        /// <summary>
        /// Runs on click in compact mode and shows a 300 by 200 (densified) content popup anchored
        /// to this view, holding a copy with the full texts.
        /// </summary>
        private void ShowFullModeTooltip(double w, double h)
        {
            var tooltip = DuplicateEmptyState();
            tooltip.SetText(_text, _shortText, _actionText);
            var id = CPPopupManager.ShowContentPopup(this, this, tooltip, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(200));
            // notify the popup of its containing popup id
            tooltip.SetPopupId(id);
        }

	    /// <summary>
	    /// Builds a new view with only the theme copied, and the caller sets the texts afterwards.
	    /// </summary>
	    private MapErrorView DuplicateEmptyState()
	    {
            var duplicate = new MapErrorView(ContextId);
            duplicate.SetTheme(_theme);
			return duplicate;
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// Horizontal padding on each side, and the labels get the remaining width effectiveW.
			var baseMargin = CurrentTheme.Padding10;
		    var effectiveW = w - baseMargin * 2;
            // The icon is half the smaller side, truncated to int and capped at 24 densified
            // units, e.g. w=200 and h=30 give 15 before the cap.
            var iconSize = Math.Min((int)(Math.Min(w, h) * .5), NativeUIUtility.Utility().Densify(24));
			// Font size is 7% of the dedensified icon size with a floor of 15, e.g. a 24-unit icon
			// gives (int)1.68 = 1, so the floor of 15 applies.
			var fontAdjust = Math.Max((int)(NativeUIUtility.Utility().Dedensify(iconSize) * .07), 15);
			_shortTitleLabel.SetFont(fontAdjust, CurrentTheme.RegularFont);
			_titleLabel.SetFont(fontAdjust, CurrentTheme.RegularFont);
			_subtitleActionButton.Font = CurrentTheme.RegularFont;
			_subtitleActionButton.OverrideFontSize = fontAdjust;
            _titleLabel.CalculateSizeToFit(effectiveW); // no way that view will have calc'd size withoout knowing constraints
			var titleHeight = _titleLabel.GetCalculatedHeight();
			double baseVerticalMargin = CurrentTheme.Padding10;
            var itemHeight = _subtitleActionButton.SizingGuide.Height;
            // Height needed for the icon, a margin, the wrapped title and a margin, e.g. icon 24,
            // padding 10 and title 40 need 84.
            var totalNeededInFullMode = iconSize + baseVerticalMargin + titleHeight + baseVerticalMargin;
            // Centres the stack vertically and is clamped to 0 so it never starts above the top,
            // e.g. h=100 with 84 needed gives y = 8.
            double calculatedY = (int)((h - totalNeededInFullMode) / 2);
			calculatedY = calculatedY < 0 ? 0 : calculatedY;
		    // Compact mode applies when the full stack doesn't fit, e.g. 84 needed in h=60.
		    bool shortMode = totalNeededInFullMode > h;
		    _shortTitleLabel.IsHidden = !shortMode;
		    _titleLabel.IsHidden = shortMode;
			if (shortMode)
			{
                // Each layout pass sets the click handler again, so compact mode makes a click
                // open the full message in a popup and full mode passes null.
                AddClickHandler((x,y) => ShowFullModeTooltip(totalNeededInFullMode,w));
                baseVerticalMargin = CurrentTheme.Padding10;
				_shortTitleLabel.CalculateSizeToFit(effectiveW); // no way that view will have calc'd size withoout knowing constraints
                var shortTitleHeight = _shortTitleLabel.GetCalculatedHeight();
				var baseMargin5 = CurrentTheme.Padding3;
				// Re-centres the icon, a Padding3 gap and the short title, and is not clamped, so
				// it goes negative when even these don't fit.
				calculatedY = (h - (iconSize + shortTitleHeight + baseMargin5)) / 2;
				MeasureView(_icon, w / 2 - iconSize / 2, calculatedY, iconSize, iconSize);
				calculatedY = calculatedY + iconSize + baseMargin5;
				MeasureView(_shortTitleLabel, baseMargin, calculatedY, effectiveW, shortTitleHeight);
			}
			else
			{
			    AddClickHandler(null);
				MeasureView(_icon, w / 2 - iconSize / 2, calculatedY, iconSize, iconSize);
				calculatedY = calculatedY + iconSize + baseVerticalMargin;
                MeasureView(_titleLabel, baseMargin, calculatedY, effectiveW, titleHeight);
				calculatedY = calculatedY + titleHeight;
				// The link is positioned only in full mode, directly below the title.
				if (!_subtitleActionButton.IsHidden)
				{
                    _subtitleActionButton.TextLabel.CalculateSizeToFit();
					// The button is as wide as its text plus Padding10 on each side, and is then
					// centred within the padded width.
					var actionButtonW = _subtitleActionButton.TextLabel.GetCalculatedWidth() + 2 * CurrentTheme.Padding10;
					MeasureView(_subtitleActionButton, baseMargin + (effectiveW - actionButtonW) / 2, calculatedY, actionButtonW, itemHeight);
				}
			}
		}

		//**********************************
		// public methods
		//**********************************
		public void RefreshView()
		{
			// Asks the base view for a new size pass so SizeChanged lays the view out again.
			TriggerSizeChanged();
		}

        /// <summary>
        /// Stores the theme for popup copies and colours both labels, while the link keeps the
        /// CurrentTheme accent colour set in SetText.
        /// </summary>
        public virtual void ApplyTheme(DashboardTheme theme)
        {
			SetTheme(theme);
            _titleLabel.SetTextColor(theme.ResolveNativeColor(theme.ForegroundColor));
            _shortTitleLabel.SetTextColor(theme.ResolveNativeColor(theme.ForegroundColor));
        }

        /// <summary>
        /// Sets both labels at once, and the next SizeChanged decides which one is visible.
        /// </summary>
        public void SetText(string text, string shortText, string actionText)
		{
            _text = text;
            _shortText = shortText;
            _actionText = actionText;
            _shortTitleLabel.SetText(shortText);
			_titleLabel.SetText(text);
            Disable();
			// No link is shown when there is no action text or when running embedded.
			if (CPStringUtility.IsBlank(actionText) || SdkUtility.IsEmbedded())
			{
				_subtitleActionButton.IsHidden = true;
			}
			else
			{
				_subtitleActionButton.IsHidden = false;
				_subtitleActionButton.TextLabel.SetText(actionText);
				_subtitleActionButton.TextLabel.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
				// Opens the map location troubleshooting help page, and in a popup copy also
				// closes that popup.
				_subtitleActionButton.AddClickHandler((x, y) => {
                    RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.MapLocationDataRequirementsTroubleshooting);
                    if (_popupId != null)
                    {
                        CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
                    }
				});
				_subtitleActionButton.SetCursor(CPCursors.HyperlinkCursor);
			}
		}
	}
}
