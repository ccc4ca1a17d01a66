/*
 * Draws a chart tooltip with one row per tooltip item from an adornment snapshot, each row a
 * colored square badge followed by a text label. RenderLayer makes two passes over the same items.
 * The first builds each label string and measures it to size the box. The second draws the
 * background and the rows from the stored labels, so both passes must keep the same item order.
 * The box is placed by the snapshot's pin location relative to the touch point, then clamped into
 * the invalidated area shrunk by a small margin.
 */
using System;

namespace Infragistics
{
    /// <summary>
    /// An adornment which will show a tooltip.
    /// </summary>
    public class TooltipAdornment : AdornmentBase
    {
        /// <summary>
        /// Padding between the box border and its rows; it is added once at the top and on both
        /// sides of the width.
        /// </summary>
        float _tooltipMargin = 2;
        /// <summary>
        /// Gap between rows and between a badge and its text; it is counted twice in the width.
        /// </summary>
        float _tooltipSpacing = 2;
        /// <summary>
        /// Side of the square color badge, recomputed on each render as the larger of the line
        /// height and _badgeMinSize.
        /// </summary>
        float _badgeSize;
        float _badgeMinSize = 20;

        private NativeSize _tooltipSize;

        /// <summary>
        /// The main render method that implements the fill delegate pattern
        /// </summary>
        /// <param name="canvas">The canvas which should receive the drawing commands issued during the render.</param>
        /// <param name="ctx">The platform-specific drawing context to use when drawing.</param>
        /// <param name="snapshot">The type-erased snapshot object we want to use to provide our configuration and state.</param>
        /// <param name="x">The x coordinate of the portion of the drawing that should be invalidated.</param>
        /// <param name="y">The y coordinate of the portion of the drawing that should be invalidated.</param>
        /// <param name="w">The width coordinate of the portion of the drawing that should be invalidated.</param>
        /// <param name="h">The height coordinate of the portion of the drawing that should be invalidated.</param>
        public override void RenderLayer(ChartCanvasView canvas, CanvasContext ctx, SnapshotBase snapshot, float x,
            float y, float w, float h)
        {
            // Cast the snapshot to the correct type
            AdornmentSnapshot adornmentSnapshot = (AdornmentSnapshot)snapshot;
            var   totalWidth = 0f;
            // Height starts at the top margin, and each item then adds one spacing plus its row
            // height, e.g. two 20-pixel rows give 2 + 22 + 22 = 46.
            var   totalHeight       = _tooltipMargin;
            float xPos         = 0;
            float yPos         = 0;
            float valueY = 0;
            float labelY = 0;
            float maxQuantityWidth = 0;

            // The series count decides whether labels need the series key prefix to tell rows
            // apart.
            var seriesCount = adornmentSnapshot.chartSnapshot.GetSeriesCount();
            var valueLabelLIst = new CPList();
            // Calculate Size
            var lineHeight =
                NativeUtility.Utility().MeasureText("bq", 
                    adornmentSnapshot.tooltipFontName, adornmentSnapshot.tooltipFontSize).Height;
            // The badge is never smaller than 20, so a 14-pixel line height still gives a 20-pixel
            // badge.
            _badgeSize = (float)Math.Max(lineHeight, _badgeMinSize);

            var items = (System.Collections.Generic.List<object>)(adornmentSnapshot.tooltipItems);
            for (var i        = 0; i < items.Count ; i++)
            {
                var item                    = (TooltipItem)items[i];
                var valueLabel              = "";
                // For these financial and range types the series key is prefixed whatever the
                // series or stack count.
                bool useItemKeyInsteadOfName = item.seriesType == CombinedDataItemType.Ohlc ||
                                              item.seriesType == CombinedDataItemType.Candlestick ||
                                              item.seriesType == CombinedDataItemType.RangeArea ||
                                              item.seriesType == CombinedDataItemType.RangeColumn;
                // The key prefix ends in a space, and a scatter item in a multi-series chart adds
                // another, giving "A  (x, y)" for key A.
                if ((seriesCount > 1 || item.numberOfStacks > 1) || useItemKeyInsteadOfName)
                {
                    valueLabel = item.seriesKey;
                    valueLabel += " ";
                    maxQuantityWidth = Math.Max(
                        NativeUtility.Utility().MeasureText(valueLabel, adornmentSnapshot.tooltipFontName,
                            adornmentSnapshot.tooltipFontSize).Width, maxQuantityWidth);
                }

                // Scatter rows show the point as (x, y) and bubble rows as (x, y, radius), each
                // number passed to ConvertNumberToString with 2; other types append the item's
                // prepared valueLabel.
                if (item.seriesType == CombinedDataItemType.Scatter || item.seriesType == CombinedDataItemType.ScatterLine)
                {
                    if (seriesCount > 1)
                    {
                        valueLabel += " ";
                    }
                    valueLabel += "(";
                    valueLabel +=
                        NativeUtility.Utility().ConvertNumberToString(item.x, 2, true);
                    valueLabel += ", ";
                    valueLabel +=
                        NativeUtility.Utility().ConvertNumberToString(item.y, 2, true);
                    valueLabel += ")";
                }
                else if (item.seriesType == CombinedDataItemType.Bubble)
                {
                    valueLabel += "(";
                    valueLabel +=
                        NativeUtility.Utility().ConvertNumberToString(item.x, 2, true);
                    valueLabel += ", ";
                    valueLabel +=
                        NativeUtility.Utility().ConvertNumberToString(item.y, 2, true);
                    valueLabel += ", ";
                    valueLabel +=
                        NativeUtility.Utility().ConvertNumberToString(item.radius, 2, true);
                    valueLabel += ")";
                }
                else
                {
                    valueLabel += item.valueLabel;
                }

                var valueSize = NativeUtility.Utility().MeasureText(valueLabel, 
                    adornmentSnapshot.tooltipFontName, adornmentSnapshot.tooltipFontSize);
                 // Width is the widest row: margin on both sides, badge, text and two spacings,
                 // e.g. text 60 wide gives 4 + 20 + 60 + 4 = 88.
                 totalWidth = (float)Math.Max(totalWidth,
                    _tooltipMargin * 2 + _badgeSize + valueSize.Width + _tooltipSpacing * 2);
                 // Row height is the taller of badge and text; the value left by the final item is
                 // the one the drawing loop below uses to advance rows.
                 valueY     = (float)Math.Max(_badgeSize, valueSize.Height);
                totalHeight += (float)_tooltipSpacing + valueY;
                // Labels are kept by index so the drawing loop reuses them without rebuilding.
                valueLabelLIst.Add(valueLabel);
            }

            // Set reported tooltipSize
            _tooltipSize = new NativeSize(totalWidth, totalHeight);
            // The arena is the invalidated rectangle inset by this margin on every side.
            var crosshairMargin = 2f;

            // Get available space for tooltip
            var arenaRect = new NativeRect(x + crosshairMargin, y + crosshairMargin, w - 2 * crosshairMargin,
                h - 2 * crosshairMargin);

            // Calculate good content position point
            switch (adornmentSnapshot.tooltipPinLocation)
            {
                // Floating centers the box horizontally on the touch point and puts its bottom
                // edge crosshairMargin above it; the other pins center on the touch point along
                // one axis and stick to an arena edge on the other.
                case TooltipPinLocation.Floating:
                    xPos = (float)adornmentSnapshot.touchPoint.X - _tooltipSize.Width / 2;
                    yPos = (float)adornmentSnapshot.touchPoint.Y - _tooltipSize.Height - crosshairMargin;
                    break;
                case TooltipPinLocation.Top:
                    xPos = (float)(adornmentSnapshot.touchPoint.X - _tooltipSize.Width / 2);
                    yPos = (float)arenaRect.Y;
                    break;
                case TooltipPinLocation.Bottom:
                    xPos = (float)(adornmentSnapshot.touchPoint.X - _tooltipSize.Width / 2);
                    yPos = (float)(arenaRect.Y + arenaRect.Height - _tooltipSize.Height);
                    break;
                case TooltipPinLocation.Left:
                    xPos = (float)arenaRect.X;
                    yPos = (float)(adornmentSnapshot.touchPoint.Y - _tooltipSize.Height / 2);
                    break;
                case TooltipPinLocation.Right:
                    xPos = (float)(arenaRect.X + arenaRect.Width - _tooltipSize.Width);
                    yPos = (float)(adornmentSnapshot.touchPoint.Y - _tooltipSize.Height / 2);
                    break;
            }

            // Prevent offarena
            xPos = (float)Math.Max(xPos, arenaRect.X);
            // Min is applied after max, so a box wider than the arena ends up past the left edge
            // rather than the right. Example: arena X 2, width 196, a box 88 wide and a floating
            // touch at 190 give 146, clamped to 2 + 196 - 88 = 110.
            xPos = (float)Math.Min(xPos, arenaRect.X + arenaRect.Width - _tooltipSize.Width);
            yPos = (float)Math.Max(yPos, arenaRect.Y);
            yPos = (float)Math.Min(yPos, arenaRect.Y + arenaRect.Height - _tooltipSize.Height);

            // Draw Background
            canvas.DrawRect(ctx, xPos, yPos, _tooltipSize.Width, _tooltipSize.Height,
                adornmentSnapshot.tooltipBackground, adornmentSnapshot.tooltipBorderColor, adornmentSnapshot.tooltipBorderThickness);

            // Rows start below the top margin inside the placed box.
            var currentY = _tooltipMargin + yPos;
            for (var i  = 0; i < items.Count ; i++)
            {
                var currentX         = _tooltipMargin + xPos;
                var current        = (TooltipItem)items[i];
                var valueLabel      = (string) valueLabelLIst[i];
                // Draw Value
                canvas.DrawRect(ctx, currentX, currentY, _badgeSize, _badgeSize,
                    current.color, 0, 0f);
                // Text begins after the badge and one spacing, at the same top as the badge, with
                // lineHeight passed as its line height.
                currentX += _badgeSize + _tooltipSpacing;

                canvas.DrawText(ctx, currentX, currentY, 0f, valueLabel
                    , adornmentSnapshot.tooltipLabelColor, adornmentSnapshot.tooltipFontSize, 
                    adornmentSnapshot.tooltipFontName, lineHeight);
               
                // Advance by row height plus spacing, the same step used when accumulating
                // totalHeight.
                currentY += valueY + _tooltipSpacing;
            }
        }
    }
}
