/*
 * Renders one grid body cell: a text label plus an optional square icon. When the label has text,
 * the icon is pinned to the right edge of the label area and the label is narrowed to make room.
 * When the label is empty, the icon is centered in the cell. The icon is sized from
 * OverrideIconSize rather than from its own margins, so callers set that property before layout.
 */
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Linq;
using Infragistics.ReportPlus;

namespace Infragistics
{
    public class GridVisualizationCell : RPExpansionCell
    {
        public GridVisualizationCell(string contextId, string identifier) :
            base(contextId, GridVisualization.CellGuideItemName, identifier)
        {
            ClipToBounds = true;
            // Default icon size; GridVisualizationColumn replaces it with the theme's
            // conditional-formatting icon size when a band is shown.
            OverrideIconSize = SizingGuide.ButtonGuide.IconSize;
        }

        public double OverrideIconSize
        {
            get;
            set;
        }

        public override bool HasRightContent
        {
            get
            {
                return false;
            }
        }

        public override bool HasLeftContent
        {
            get
            {
                return false;
            }
        }

        public override bool HasCenterContentArea
        {
            get
            {
                // A cell with only an icon still needs the center area so the icon has somewhere
                // to be laid out.
                return base.HasCenterContentArea || HasIcon;
            }
        }

        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            if (!HasIcon)
            {
                return w;
            }

            // The text label area will be an area split in two; the text label, and its icon, in the right edge.
            if (TextLabel.CalculateSize(w) > 0)
            {
                // Example: w = 100, icon 16, padding 5 gives iconX = 79. The icon is placed at x +
                // 84, so it ends at x + 100. Returning 79 leaves the label 79 wide with a 5-unit
                // gap before the icon.
                double padding = CurrentTheme.Padding5;

                // Layout the icon on the rightmost
                double iconWidth = OverrideIconSize;
                double iconX = w - iconWidth - padding;
                LayoutIcon(IconView, 0, 0, x + padding + iconX, null);
                return iconX;     
            }
            else
            {
                // With an empty label, the icon is centered across the whole cell width and the
                // label width is returned unchanged.
                LayoutIcon(IconView, 0, 0, CurrentWidth / 2 - OverrideIconSize / 2, null);
                return w;
            }
        }

        protected override bool LayoutIcon(CPViewBase view, int supportedIndex, int index, double x, CPItemLayoutGuide guide)
        {
            if (index == supportedIndex && view != null)
            {
                // we want to prevent the icon's margins from resizing the icon 
                double size = OverrideIconSize;
                // Lays out a square of OverrideIconSize, vertically centered, at the given x.
                // TextLabelAreaChanged passes 0 for both indexes, so only a null view skips
                // layout.
                ContentContainer.MeasureView(view, x, CurrentHeight / 2 - size / 2, size, size);
                return true;
            }
            return false;
        }

        protected override double NoRightContentEdgePadding 
        {
            get
            {
                return CurrentTheme.Padding10;
            }
        }
    }
}
