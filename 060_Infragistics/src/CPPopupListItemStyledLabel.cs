/*
 * Disabled popup row showing styled text, optionally beside an icon, with a width fixed at
 * construction. The cell wraps the styled text without clipping, uses the theme's medium font on
 * the item background, and cannot be focused, highlighted or selected. Sizing measures the styled
 * text wrapped to the content width, less one row height when there is an icon, and keeps at least
 * one row height.
 */
using System;
using System.Linq;
using System.Windows;

namespace Infragistics
{
	public class CPPopupListItemStyledLabel : CPPopupListItem
	{
		CPList _styledText;
		CPThemeColor _overrideBackgroundColor;
		double _contentWidth;

		public CPPopupListItemStyledLabel(string contextId, PathIcon icon, CPList styledText, double contentWidth) : base(contextId, icon, null, null, null)
		{
			// Taken from the theme at construction; the null check in CreateNewCell falls back to
			// the main background.
			_overrideBackgroundColor = CurrentTheme.ItemBackgroundColor;
			_styledText = styledText;
			_contentWidth = contentWidth;
			IsDisabled = true;
		}

		public override string CellIdentifier
		{
			get
			{
				return "styledLabel";
			}
		}

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
			var cell = new CPPopupListViewCell(ContextId, identifier);
			cell.TextLabel.SetTextWrapping(true);
			cell.TextLabel.SetTextClipping(false);
			cell.SetStyledText(_styledText);
			cell.SetBackgroundColor(_overrideBackgroundColor != null ? _overrideBackgroundColor.Native : CurrentTheme.MainBackgroundColor.Native);
			cell.Font = CurrentTheme.MediumFont;
			cell.TextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
			cell.HideSelectedView = true;
			cell.IsFocusable = false;
			cell.DisableBackgroundHighlights = true;
			cell.IgnoreDisabledOpacity = true;
			cell.Disable();
			return cell;
		}

		protected override float ResolveFontSize()
		{
			// Same one used across settings (small)
			return CurrentTheme.FontSizeSecondary;
		}

		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			CPItemLayoutGuide sizingGuide = CurrentTheme.PopupListSizingGuide;

			// ItemHeight overrides the guide height when positive.
			var itemHeight = ItemHeight > 0 ? ItemHeight : sizingGuide.Height;
			if (_styledText != null)
			{
				measureLabel.SetFont(FontSize == 0 ? ResolveFontSize() : FontSize, Font == null ? ResolveFont() : Font);

				double maxWidth = _contentWidth;

				// available width is the content width minus the icon area
				double height = itemHeight;
				double availableWidth = _contentWidth;
				if (Icon != null)
				{
					availableWidth -= itemHeight;
				}
				measureLabel.SetStyledText(_styledText);
				measureLabel.SetTextWrapping(true);
				measureLabel.SetTextClipping(false);
				measureLabel.CalculateSizeToFit(availableWidth);
				double calculatedHeight = measureLabel.GetCalculatedHeight();

				CalculatedWidth = maxWidth;
				// Height is the measured text height truncated plus Padding10, never below one
				// row: with a 40-high row, 300 content width and an icon, the text is measured at
				// 260 wide, and a 57.6 result gives 57 plus Padding10.
				CalculatedHeight = Math.Max(height, (int)calculatedHeight + CurrentTheme.Padding10);
			}
			else
			{
				// Without styled text the item is a square of the row height.
				CalculatedWidth = CalculatedHeight = itemHeight;
			}
		}

	}
}
