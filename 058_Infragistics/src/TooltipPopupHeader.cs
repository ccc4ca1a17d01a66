/*
 * Draws a tooltip popup header as a title line with an optional legend-style shape badge to its
 * left. The constructor starts with a circle badge, colour -1 and size 10. Colour -1 acts as a
 * no-icon flag: LayoutCenterContentArea then skips the badge and gives the text the full width.
 * Callers can change the shape, colour and size afterwards, because layout reads the stored _color
 * and _iconSize every time it runs.
 */
using System;

namespace Infragistics
{
    public class TooltipPopupHeader : CPPopupHeader
    {
        private double _padding;
        private double _iconPadding;
        private double _iconSize;
        /// <summary>
        /// Last colour passed to SetColorOfIcon; -1 keeps the badge from being laid out.
        /// </summary>
        int _color;

        public TooltipPopupHeader(String contextId, String text)
            : base(contextId, text, CPTheme.ItemGuideStyleSmall)
        {
            this.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            SetShapeIcon(LegendIconShape.Circle);
            SetColorOfIcon(-1);
            SetIconSize(10);

            // _padding is 0, so the text begins directly after the badge.
            this._padding = 0;
            this._iconPadding = NativeUIUtility.Utility().Densify(4);
        }

        public void SetShapeIcon(LegendIconShape iconShape)
        {
            // Any shape without its own case falls through to the circle badge.
            switch (iconShape)
            {
                case LegendIconShape.Dash:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeDashIcon());
                    break;
                case LegendIconShape.Square:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeSquareIcon());
                    break;
                case LegendIconShape.Triangle:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeTriangleIcon());
                    break;
                case LegendIconShape.Pyramid:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgePyramidIcon());
                    break;
                case LegendIconShape.Diamond:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeDiamondIcon());
                    break;
                case LegendIconShape.Pentagon:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgePentagonIcon());
                    break;
                case LegendIconShape.Hexagon:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeHexagonIcon());
                    break;
                case LegendIconShape.Tetragram:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeTetragramIcon());
                    break;
                case LegendIconShape.Pentagram:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgePentagramIcon());
                    break;
                case LegendIconShape.Hexagram:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeHexagramIcon());
                    break;
                case LegendIconShape.Circle:
                default:
                    SetIcon(UIPathIcons.Icons().GetLegendBadgeCircleIcon());
                    break;
            }
        }

        public void SetColorOfIcon(int color)
        {
            this._color = color;
            this.SetIconColor(color);
        }

        public void SetIconSize(double size)
        {
            // Only the 1.3 factor is applied here, and density scaling waits until layout;
            // SetIconSize(10) stores 13, which layout then passes to Densify.
            this._iconSize = size * 1.3; // Code from Desktop for correct icon sizing
        }
        
        public override bool HasLeftContent
        {
            get { return false; }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            double size = 0;
            if (this._color != -1)
            {
                size = NativeUIUtility.Utility().Densify(this._iconSize);
                // The badge is centred vertically in the header's current height, not in the h
                // passed to layout.
                this.MeasureView(this.IconView, x, this.CurrentHeight / 2 - (size / 2), size, size, this.ResolveOpacity(this.IconRestOpacity));
            }

            // When there is a badge, x moves right by its densified size s and w shrinks by s;
            // because _padding is 0, nothing else is added.
            x += this._padding + size;
            w = w - this._padding * 2 - size;

            // Not sure why yet, but having this here fixes an issue where the font size of the text was not correct
            double y = 0;

            // The font is set from the layout guide's size before measuring, so CalculateSize
            // wraps the text at the remaining width with that size, and the text is then centred
            // vertically in h.
            this.TextLabel.SetFont((float)guide.FontSize, this.Font);
            double textHeight = this.TextLabel.CalculateSize(w);
            this.MeasureView(this.TextLabel, x, y + (h - textHeight) / 2.0, w, textHeight, this.ResolveOpacity(this.RestOpacity));
        }

        protected override Boolean ShowSeparator
        {
            get { return false; }
        }
    }
}
