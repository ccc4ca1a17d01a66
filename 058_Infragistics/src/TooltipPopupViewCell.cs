/*
 * Shows one TooltipPopupItem row: a series title, a value at the right, an optional sub-value line
 * below, and a coloured legend badge. ProcessItem copies the item's colour, link flag and icon
 * position into fields and sets the label texts, the fonts and the badge shape.
 * LayoutCenterContentArea later reads those fields to place the views. Colour -1 leaves the badge
 * with a placeholder colour and keeps it from being positioned. CanLink turns the title
 * accent-coloured and lets the cell handle UI interaction. ShouldPositionIconBeforeValue moves the
 * badge from before the title to just left of the value.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class TooltipPopupViewCell : CPPopupListViewCellBase
    {
        /// <summary>
        /// Extra label for the formatted value; the inherited TextLabel holds the title and
        /// SubTextLabel holds the sub-value.
        /// </summary>
        private CPLabel _valueLabel;
        private int _color;
        /// <summary>
        /// Gap between the badge and the text, taken from TooltipPopupItem.IconPadding so that
        /// layout agrees with the item's width calculation.
        /// </summary>
        private double _padding;
        private bool _canLink;
        private bool _shouldPositionIconBeforeValue;

        public TooltipPopupViewCell(String contextId, String identifier)
            : base(contextId, identifier)
        {
            this._valueLabel = new CPLabel(this.ContextId);
            this.AddSubview(this._valueLabel);
            this._padding = TooltipPopupItem.IconPadding;
        }

        protected override void ProcessItem(CPPopupListItemBase item)
        {
            base.ProcessItem(item);

            // The cast expects a TooltipPopupItem, which creates this cell type in CreateNewCell.
            TooltipPopupItem popupItem = (TooltipPopupItem)item;
            this._color = popupItem.Color;
            this._canLink = popupItem.CanLink;
            this._shouldPositionIconBeforeValue = popupItem.ShouldPositionIconBeforeValue;

            this.TextLabel.SetText(popupItem.SeriesTitle);
            this.TextLabel.SetTextWrapping(false);
            this.TextLabel.SetTextClipping(true);
            this.TextLabel.SetTextAlignment(TextAlignment.Left);
            // The choice of bold font follows UseBoldFont, the same flag
            // TooltipPopupItem.CalculateSizeToFit uses when it measures the row.
            this.TextLabel.SetFont(this.CurrentTheme.FontSizeSecondary, popupItem.UseBoldFont ? this.CurrentTheme.BoldFont : this.Font);

            this._valueLabel.SetText(popupItem.FormattedValue);
            this._valueLabel.SetTextAlignment(TextAlignment.Left);
            this._valueLabel.SetFont(this.CurrentTheme.FontSizeSecondary, popupItem.UseBoldFont ? this.CurrentTheme.BoldFont : this.Font);
            // When the sub-value is empty, SubTextLabel is cleared so it keeps no text from an
            // earlier item. Layout hides the label based on its text length.
            if (!CPStringUtility.IsNullOrEmpty(popupItem.SubValue))
            {
                this.SubTextLabel.SetText(popupItem.SubValue);
                this.SubTextLabel.SetTextAlignment(TextAlignment.Right);
            }
            else
            {
                this.SubTextLabel.SetText(String.Empty);
            }

            if (this._canLink)
            {
                this.TextLabel.SetTextColor(this.CurrentTheme.AccentColor.Native);
            }

            this.IconRestOpacity = 1;
            // Any shape without its own case falls back to the circle badge.
            switch (popupItem.IconType)
            {
                case LegendIconShape.Dash:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeDashIcon());
                    break;
                case LegendIconShape.Square:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeSquareIcon());
                    break;
                case LegendIconShape.Triangle:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeTriangleIcon());
                    break;
                case LegendIconShape.Pyramid:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgePyramidIcon());
                    break;
                case LegendIconShape.Diamond:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeDiamondIcon());
                    break;
                case LegendIconShape.Pentagon:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgePentagonIcon());
                    break;
                case LegendIconShape.Hexagon:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeHexagonIcon());
                    break;
                case LegendIconShape.Tetragram:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeTetragramIcon());
                    break;
                case LegendIconShape.Pentagram:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgePentagramIcon());
                    break;
                case LegendIconShape.Hexagram:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeHexagramIcon());
                    break;
                case LegendIconShape.Circle:
                default:
                    this.SetIcon(UIPathIcons.Icons().GetLegendBadgeCircleIcon());
                    break;
            }

            // A colour of -1 is replaced by a colour built from four zero components instead of
            // being passed on as an int colour.
            this.IconView.SetIntColor(_color == -1 ? ColorUtility.CreateColor(0, 0, 0, 0) : _color);
            // The accessibility name includes the series title, so each row can be told apart.
            UIUtility.SetAccessibilityName(this, "TooltipPopupViewCell_" + popupItem.SeriesTitle);
            UIUtility.SetAccessibilityName(this._valueLabel, "valueLabel");
            UIUtility.SetAccessibilityName(this.TextLabel, "textLabel");
        }

        public override bool HasLeftContent
        {
            get { return false; }
        }

        public override bool HasRightContent
        {
            get { return false; }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            // The value label is measured first because we want it to be positioned from the right
            // edge, and we don't have to worry about its height being non-constant.
            this._valueLabel.CalculateSizeToFit();
            double valueW = this._valueLabel.GetCalculatedWidth();
            double valueH = this._valueLabel.GetCalculatedHeight();

            double t = valueH;
            double subTextW = 0;

            if (this.SubTextLabel.GetText().Length > 0)
            {
                this.SubTextLabel.IsHidden = false;
                // CalculateSize returns a height for width w, so subTextW holds the sub-value's
                // height, and t adds it and Padding5 to the value height.
                subTextW = this.SubTextLabel.CalculateSize(w);
                t += subTextW + this.CurrentTheme.Padding5;
            }
            else
            {
                this.SubTextLabel.IsHidden = true;
            }

            // Centres the value line plus the optional sub-value block vertically; with h 28,
            // valueH 16 and no sub-value, contentY is 6.
            double contentY = (h - t) / 2.0;

            this.TextLabel.CalculateSizeToFit();
            double textH = this.TextLabel.GetCalculatedHeight();
            double padding = this.CurrentTheme.Padding5;

            //Text label is measured after because we want the icon to be closer to it.
            this.MeasureView(this._valueLabel, w - valueW + padding, contentY, valueW, valueH, this.ResolveOpacity(this.RestOpacity));

            //position icon before text if it is being used
            double iconSize = 0;
            // With the badge before the title, it is centred on the title's height, and x and w
            // shift by the icon size plus _padding; with IconSize 13 and IconPadding 6 before
            // densifying, x moves right by 19 and w shrinks by 19.
            if (this._color != -1 && !this._shouldPositionIconBeforeValue)
            {
                iconSize = TooltipPopupItem.IconSize;
                this.MeasureView(this.IconView, x, contentY + (textH - iconSize) / 2.0, iconSize, iconSize, this.ResolveOpacity(this.IconRestOpacity));
                x += this._padding + iconSize;
                w -= this._padding + iconSize;
            }

            // The text label is a single line, so no self-sizing is necessary.
            double tW = w - this._padding - valueW - padding;
            // Title width takes _padding, the value width and Padding5 off the remaining w; with w
            // 200, _padding 6, valueW 40 and a Padding5 of 5, that is 149.
            this.MeasureView(this.TextLabel, x, contentY, tW, textH, this.ResolveOpacity(this.RestOpacity));

            //if using icon before value, position icon before value
            if (this._color != -1 && this._shouldPositionIconBeforeValue)
            {
                iconSize = TooltipPopupItem.IconSize;
                // Steps back from the right edge x + w by the value width, 1.5 icon sizes and
                // _padding; with x + w 200, value 40, icon 13 and padding 6 that gives 200 - 40 -
                // 19.5 - 6 = 134.5.
                double positionX = x + w - (double)(this._valueLabel.GetCalculatedWidth()) - iconSize * 1.5 - this._padding;
                this.MeasureView(this.IconView, positionX, contentY + (valueH - iconSize) / 2.0, iconSize, iconSize, this.ResolveOpacity(this.IconRestOpacity));
            }

            if (!this.SubTextLabel.IsHidden)
            {
                // The sub-value goes directly below the value line, at the content x, with the
                // full width w and the measured sub-value height.
                contentY += valueH;
                this.MeasureView(this.SubTextLabel, x, contentY, w, subTextW, this.ResolveOpacity(this.SubTextLabelRestOpacity));
            }
        }

        protected override bool HandlesUIInteraction()
        {
            // Only rows whose item can link take clicks and other UI interaction.
            return this._canLink;
        }
    }
}
