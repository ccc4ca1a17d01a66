/*
 * Non-interactive label row in a popup list, built with no icon, tag or action and marked
 * disabled. Its cell is disabled, unfocusable and has no highlights or selection view, with
 * optional background and foreground overrides; _appearsDisabled decides whether the disabled
 * dimming shows. With ShouldWrap the item takes a fixed size and wraps its text.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListItemLabel : CPPopupListItem
	{
		private CPThemeColor _overrideBackgroundColor;
		private bool _appearsDisabled;

		public CPPopupListItemLabel(string contextId, string label) : this(contextId, label, null, false)
		{
		}

		public CPPopupListItemLabel(string contextId, string label, CPThemeColor overrideBackgroundColor, bool appearsDisbled) : this(contextId, label, null, overrideBackgroundColor, appearsDisbled)
		{
		}

		public CPPopupListItemLabel(string contextId, string label, FontFamily overrideFont, CPThemeColor overrideBackgroundColor, bool appearsDisbled) : base(contextId, null, label, null, null)
		{
			// Assigned after the base constructor, replacing the font SetupItem resolved; a null
			// override keeps the regular font.
			if (overrideFont != null)
			{
				Font = overrideFont;
			}
			_overrideBackgroundColor = overrideBackgroundColor;
			_appearsDisabled = appearsDisbled;
			IsDisabled = true;
		}

		public bool ShouldWrap { get; set; }

		public bool ShouldAlignWrappedTextToTop { get; set; }

		public CPThemeColor ForegroundColor { get; set; }

		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			if (ShouldWrap)
			{
				// Wrapped labels skip text measurement and use the small hit height and a width of
				// 250 passed through Densify.
				CalculatedHeight = CurrentTheme.SmallHitSize;
				CalculatedWidth = NativeUIUtility.Utility().Densify(250);
			}
			else
			{
				base.CalculateSizeToFit(measureLabel);
			}            
		}

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
			var cell = new CPPopupListViewCell(ContextId, identifier);
			cell.SetBackgroundColor(_overrideBackgroundColor != null ? _overrideBackgroundColor.Native : CurrentTheme.MainBackgroundColor.Native);
			if (ForegroundColor != null)
			{
				cell.TextLabel.SetTextColor(this.ForegroundColor.Native);
			}
			else
			{
				cell.TextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
			}
			if (ShouldWrap)
			{
				cell.CustomNoRightContentEdgePadding = cell.CurrentTheme.Padding15;
				cell.TextLabel.SetTextWrapping(true);

				if (ShouldAlignWrappedTextToTop)
				{
					cell.AlignTextToTop = true;
				}
			}
			cell.HideSelectedView = true;
			cell.IsFocusable = false;
			cell.DisableBackgroundHighlights = true;
			// Unless the label should appear disabled, the cell keeps full opacity even though
			// Disable is called.
			cell.IgnoreDisabledOpacity = !_appearsDisabled;
			cell.Disable();
			return cell;
        }

        public override string CellIdentifier
        {
            get
            {
                // A wrapped label uses its own text as identifier, so wrapped labels with
                // different texts get different identifiers; a null label yields a null
                // identifier.
                if (ShouldWrap)
                    return Name;
                return "label";
            }
        }
    }
}
