/*
 * Standard popup list entry with an optional icon, badge, name and description, plus the sizing
 * and cell creation that list views call on it. Each constructor forwards selection, tag and
 * action to the base and then calls SetupItem, which resets alignment and text-color matching,
 * resolves the icon color and caches the font through the virtual ResolveFontSize and ResolveFont
 * that subclasses override. CalculateSizeToFit measures the texts with a shared label to set
 * CalculatedWidth and CalculatedHeight, and CreateNewCell builds the plain cell, applying
 * CustomRestOpacity when it is positive.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
	public class CPPopupListItem : CPPopupListItemBase
	{
		public PathIcon Icon;
        public PathIcon IconBadge;

		public string Name { get; set; }

        public bool AlwaysAnimateIcon;

		public string Description;

		/// <summary>
		/// The icon and label foreground color in ARGB format
		/// </summary>
		public int IconColor;

		/// <summary>
		/// Set to true by SetupItem, so a constructor that wants false must assign it afterwards;
		/// drill cells read it to color their arrow with IconColor.
		/// </summary>
		public bool TextColorMatchesIcon;

		public bool OutlineOnly;

		/// <summary>
		/// Returns the same item so the call can be chained onto a constructor.
		/// </summary>
		public CPPopupListItem WithGroupInfo(string groupKey)
		{
			base.GroupKey = groupKey;
			return this;
		}

		public TextAlignment TextAlignment;

		/// <summary>
		/// When positive, replaces the sizing guide height in CalculateSizeToFit.
		/// </summary>
		public double ItemHeight;

		public override string CellIdentifier
		{
			get
			{
                // Custom-opacity cells get their own identifier because CreateNewCell applies that
                // opacity only when a cell is made.
                if (CustomRestOpacity > 0)
                    return "itemWithCustomOpacity";
                return "item";
			}
		}

		private void UpdateIconColor(int itemIconColor)
		{
			// Zero means no color was given and falls back to the theme foreground, so a value of
			// zero cannot be chosen explicitly.
			if (itemIconColor == 0)
			{
				IconColor = CurrentTheme.ForegroundColor.Color;
			}
			else
			{
				IconColor = itemIconColor;
			}
		}

        /// <summary>
        /// Only this constructor lets the caller set alwaysShowSelectionIndicator; the others pass
        /// false.
        /// </summary>
        public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, object itemTag, CancellableObjectBlock actionItem, bool alwaysShowSelectionIndicator) : base(contextId, selected, itemTag, actionItem, alwaysShowSelectionIndicator)
        {
            SetupItem(itemIcon, itemIconColor, itemName);
        }

        public CPPopupListItem(string contextId, PathIcon itemIcon, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, false, itemTag, actionItem, false)
		{
		    SetupItem(itemIcon, 0, itemName);
		}

        public CPPopupListItem(string contextId, PathIcon itemIcon, PathIcon itemIconBadge, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, false, itemTag, actionItem, false)
        {
            SetupItem(itemIcon, 0, itemIconBadge, itemName);
        }

        public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, object itemTag, CancellableObjectBlock actionItem) : base(contextId, selected, itemTag, actionItem, false)
		{
            SetupItem(itemIcon, itemIconColor, itemName);
		}

        public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, false, itemTag, actionItem, false)
		{
			SetupItem(itemIcon, itemIconColor, itemName);
		}

		public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, object itemTag, double cellHeight, CancellableObjectBlock actionItem) : base(contextId, selected, itemTag, actionItem, false)
		{
			SetupItem(itemIcon, itemIconColor, itemName);
			ItemHeight = cellHeight;
		}

        public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, bool selected, CPPopupListItemSelectionMode itemSelectionMode, object itemTag, CancellableObjectBlock actionItem) : base(contextId, selected, itemTag, actionItem, false)
		{
			SetupItem(itemIcon, itemIconColor, itemName);
			SelectionMode = itemSelectionMode;
		}

		public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, string itemName, string itemDescription, bool selected, object itemTag, CancellableObjectBlock actionItem) : base(contextId, selected, itemTag, actionItem, false)
		{
			SetupItem(itemIcon, itemIconColor, itemName);
			Description = itemDescription;
		}

        public CPPopupListItem(string contextId, PathIcon itemIcon, int itemIconColor, bool textColorMatchesIconColor, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, false, itemTag, actionItem, false)
		{
			SetupItem(itemIcon, itemIconColor, itemName);
			// Assigned after SetupItem, which would otherwise reset it to true.
			TextColorMatchesIcon = textColorMatchesIconColor;
		}

		private void SetupItem(PathIcon itemIcon, int itemIconColor, string itemName)
		{
			SetupItem(itemIcon, itemIconColor, null, itemName);
		}

        private void SetupItem(PathIcon itemIcon, int itemIconColor, PathIcon itemIconBadge, string itemName)
        {
            TextAlignment = TextAlignment.Left;
            TextColorMatchesIcon = true;
            UpdateIconColor(itemIconColor);
            Icon = itemIcon;
            IconBadge = itemIconBadge;
            Name = itemName;
            UpdateFont();
        }

		/// <summary>
		/// Runs from the constructors, so overrides of the resolve methods execute before a
		/// subclass constructor body and cannot rely on that subclass's fields.
		/// </summary>
		private void UpdateFont()
		{
			FontSize = ResolveFontSize();
			Font = ResolveFont();
		}

		/// <summary>
		/// A zero size or null font makes CalculateSizeToFit resolve the theme value again.
		/// </summary>
		public float FontSize;
		public FontFamily Font;

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
            CPPopupListViewCell cell = new CPPopupListViewCell(ContextId, identifier);

            if (CustomRestOpacity > 0)
                cell.RestOpacity = CustomRestOpacity;
                
			return cell;
		}

		public double IconDesaturatePercent;

		public double LightenIconColorByPercentage;

		public double DarkenIconColorByPercentage;

		protected virtual float ResolveFontSize()
		{
			return CurrentTheme.PopupListSizingGuide.FontSize;
		}

		protected virtual FontFamily ResolveFont()
		{
			return CurrentTheme.RegularFont;
		}

        public bool WrapDescription { get; set; }

		/// <summary>
		/// Measures the name to get its width w, widens or heightens for the description, then adds
		/// an icon or margin area derived from the row height; without a name the item is a square
		/// of the row height.
		/// </summary>
		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			CPItemLayoutGuide sizingGuide = CurrentTheme.PopupListSizingGuide;

			if (Name != null)
			{
				measureLabel.SetFont(FontSize == 0 ? ResolveFontSize() : FontSize, Font == null ? ResolveFont() : Font);
				measureLabel.SetText(Name);
				measureLabel.CalculateSizeToFit();
				double w = measureLabel.GetCalculatedWidth();

                double descHeight = 0;
				if (Description != null)
				{
					measureLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
					measureLabel.SetText(Description);
                    if (WrapDescription)
                    {
                        // Wrapped path: the height starts from what the label reports before the
                        // description is measured, then adds the description wrapped at width w
                        // plus Padding40 and a Padding20 gap. Wrapping is turned back off because
                        // the label is shared.
                        measureLabel.SetTextWrapping(true);
                        descHeight = measureLabel.GetCalculatedHeight();
                        measureLabel.CalculateSizeToFit(w + CurrentTheme.Padding40);
                        descHeight += measureLabel.GetCalculatedHeight();
                        descHeight += CurrentTheme.Padding20;
                        measureLabel.SetTextWrapping(false);
                    }
                    else
                    {
                        measureLabel.CalculateSizeToFit();
                        // Unwrapped, the row is as wide as the wider of name and description.
                        w = Math.Max(w, measureLabel.GetCalculatedWidth());
                    }
				}

				CalculatedHeight = ItemHeight > 0 ? ItemHeight : sizingGuide.Height;

                if(descHeight > 0)
                {
                    // A wrapped description replaces the row height with the rounded-up text
                    // height, even when that is smaller.
                    CalculatedHeight = Math.Ceiling(descHeight);
                }

				// With an icon the extra width is 1.5 row heights, otherwise two thirds of one,
				// truncated: for a 40-high row and w of 100 that gives 160 or 126.
				if (Icon != null)
					CalculatedWidth = w + (int)(CalculatedHeight * 1.5);
				else
					CalculatedWidth = w + (int)(CalculatedHeight / 1.5);
			}
			else
			{
				CalculatedWidth = CalculatedHeight = ItemHeight > 0 ? ItemHeight : sizingGuide.Height;
			}

			// Room for an always-visible radial indicator is added after either branch.
			if (AlwaysShowRadialSelectionIndicator && SelectionMode == CPPopupListItemSelectionMode.Radial)
				CalculatedWidth += sizingGuide.ButtonGuide.Size;
		}

        public bool IsDisabled;
        /// <summary>
        /// Zero or less leaves cells at their default rest opacity.
        /// </summary>
        public double CustomRestOpacity;
    }
}
