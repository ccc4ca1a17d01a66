using Infragistics;
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// A tooltip row holding a series title, a formatted value, an optional sub-value and a legend
    /// icon. Its size is measured here, and TooltipPopupViewCell draws it.
    /// </summary>
    internal class TooltipPopupItem : CPPopupListItemBase
    {
        /// <summary>
        /// Gets the title for this item.
        /// </summary>
        public String SeriesTitle;

        /// <summary>
        /// Gets the formatted value for this item.
        /// </summary>
        public String FormattedValue;

        /// <summary>
        /// Gets the subObject for this item.
        /// </summary>
        public String SubValue;

        /// <summary>
        /// Gets the color for the icon for this item.
        /// </summary>
        public int Color;

        /// <summary>
        /// Gets a value indicating whether this item can be linked to another object.
        /// </summary>
        public bool CanLink;

        /// <summary>
        /// Gets a value indicating whether the font should be bold.
        /// </summary>
        public bool UseBoldFont;

        /// <summary>
        /// Gets the type of the shape.
        /// </summary>
        public LegendIconShape IconType;

        /// <summary>
        /// Gets a value indicating whether thie item should show an icon before the value.
        /// </summary>
        public bool ShouldPositionIconBeforeValue;

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, Object itemTag, CancellableObjectBlock actionItem)
            : this(contextId, itemTag, actionItem)
        {
            // This overload passes a colour of -1, meaning "no icon". The icon takes no width in
            // CalculateSizeToFit and is not laid out by the cell.
            this.SetupTooltip(title, value, -1, actionItem != null, LegendIconShape.Circle, false, null);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, int itemColor, Object itemTag, CancellableObjectBlock actionItem, LegendIconShape icon)
            : this(contextId, itemTag, actionItem)
        {
            // CanLink is derived from the action block, so a row is clickable only when an action
            // is supplied.
            this.SetupTooltip(title, value, itemColor, actionItem != null, icon, false, null);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, int itemColor, Object itemTag, CancellableObjectBlock actionItem)
            : this(contextId, itemTag, actionItem)
        {
            this.SetupTooltip(title, value, itemColor, actionItem != null, LegendIconShape.Circle, false, null);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, int itemColor, Object itemTag, CancellableObjectBlock actionItem, bool placeIconBeforeValue)
            : this(contextId, itemTag, actionItem)
        {
            this.SetupTooltip(title, value, itemColor, actionItem != null, LegendIconShape.Circle, placeIconBeforeValue, null);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, int itemColor, Object itemTag, CancellableObjectBlock actionItem, LegendIconShape icon, bool placeIconBeforeValue)
            : this(contextId, itemTag, actionItem)
        {
            this.SetupTooltip(title, value, itemColor, actionItem != null, icon, placeIconBeforeValue, null);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, String title, String value, int itemColor, Object itemTag, CancellableObjectBlock actionItem, LegendIconShape icon, bool placeIconBeforeValue, String subValueText)
            : this(contextId, itemTag, actionItem)
        {
            this.SetupTooltip(title, value, itemColor, actionItem != null, icon, placeIconBeforeValue, subValueText);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="TooltipPopupItem" /> class at a specified context id.
        /// </summary>
        /// <param name="contextId">An internal identifier of the current context.</param>
        public TooltipPopupItem(String contextId, Object itemTag, CancellableObjectBlock actionItem)
            : base(contextId, itemTag, actionItem)
        {
        }

        /// <summary>
        /// This sets every display field together, so each overload leaves the same fields set.
        /// UseBoldFont is not set here and stays false unless a caller assigns it afterwards.
        /// </summary>
        private void SetupTooltip(String title, String value, int itemColor, bool itemCanLink, LegendIconShape icon, bool placeIconBeforeValue, String subValueText)
        {
            this.SeriesTitle = title;
            this.FormattedValue = value;
            this.Color = itemColor;
            this.CanLink = itemCanLink;
            this.IconType = icon;
            this.ShouldPositionIconBeforeValue = placeIconBeforeValue;
            this.SubValue = subValueText;
        }

        /// <summary>
        /// Creates new cell.
        /// </summary>
        public override CPPopupListViewCellBase CreateNewCell(String identifier)
        {
            return new TooltipPopupViewCell(this.ContextId, identifier);
        }

        /// <summary>
        /// Calculates the size to fit.
        /// </summary>
        public override void CalculateSizeToFit(CPLabel measureLabel)
        {
            // The measuring font must match the font the cell uses in ProcessItem, or the popup
            // width will not match the drawn text.
            measureLabel.SetFont(this.CurrentTheme.FontSizeSecondary, this.UseBoldFont ? this.CurrentTheme.BoldFont : this.CurrentTheme.RegularFont);
            // The two spaces stand in for the gap between the title and the value when measuring.
            measureLabel.SetText(this.SeriesTitle + "  " + this.FormattedValue);
            measureLabel.CalculateSizeToFit();
            Double textWidth = measureLabel.GetCalculatedWidth();
            // The sub-value is measured together with the title, and the wider of the two lines
            // sets the text width.
            if (!CPStringUtility.IsNullOrEmpty(this.SubValue))
            {
                measureLabel.SetText(this.SeriesTitle + "  " + this.SubValue);
                measureLabel.CalculateSizeToFit();
                textWidth = Math.Max(textWidth, measureLabel.GetCalculatedWidth());
            }

            // A row gets the taller height of Densify(40) when the title has a line break or there
            // is a sub-value. Otherwise it uses the standard single-line height.
            this.CalculatedHeight = NativeStringUtility.Contains(this.SeriesTitle, "\n") || !CPStringUtility.IsNullOrEmpty(this.SubValue) ? NativeUIUtility.Utility().Densify(40) : TootltipItemHeight;
            // A colour of -1 means no icon, so no icon width is reserved. For example, at a
            // density factor of 1 an icon adds 13 + 6 = 19.
            Double iconWidth = this.Color == -1 ? 0 : IconSize + IconPadding;
            // Densify(14) is added once for each side. At a factor of 1, a 100-wide text with an
            // icon gives 19 + 100 + 28 = 147.
            this.CalculatedWidth = iconWidth + textWidth + (NativeUIUtility.Utility().Densify(14) * 2);
        }

        // For Windows Store UI Consistency : 28 is hardcoded as top in Windows in Default item's height
        // (ThemeFamilyXAML : Items list) 
        public static double TootltipItemHeight
        {
            get { return NativeUIUtility.Utility().Densify(28); }
        }

        /// <summary>
        /// Gets the unique identifier which defines the number and type of children present in the popup.
        /// Do not return null, "popupSegment", "filtering", or "text"
        /// This is used to determine whether or not the popup needs to add or remove PopupSegmentSelectionCells as
        /// child views. Return null if all list items across all zones have the same type of children.
        /// </summary>
        public override String CellIdentifier
        {
            // This identifier must differ from "tooltipAction" so the popup does not reuse a cell
            // of the wrong class.
            get { return "tooltip"; }
        }

        /// <summary>
        /// This is the gap between the icon and the text. The width calculation here and the cell
        /// layout both use it, so they stay in step.
        /// </summary>
        public static double IconPadding
        {
            get { return NativeUIUtility.Utility().Densify(6); }
        }

        public static double IconSize
        {
            get { return NativeUIUtility.Utility().Densify(13); }
        }
    }
}
