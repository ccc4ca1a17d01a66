namespace Infragistics
{
    /// <summary>
    /// An adornment which highlights the item with a halo ring.
    /// </summary>
    public class HighlightAdornment : AdornmentBase
    {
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
            AdornmentSnapshot adornmentSnapshot = (AdornmentSnapshot) snapshot;

            // The cast fails unless tooltipItems holds a List of object; every element must be a
            // TooltipItem or the cast inside the loop throws.
            var items = (System.Collections.Generic.List<object>)(adornmentSnapshot.tooltipItems);
            for (var i                = 0; i < items.Count; i++)
            {
                var tooltipItem      = (TooltipItem)items[i];
                int highlightColor = 0;
                int fillColor      = 0;
                // Default lightens the item color by 10 percent and Dark darkens it; any other
                // mode uses the configured stroke and fill colors as they are.
                if (adornmentSnapshot.highlightMode == HighlightMode.Default)
                {
                    highlightColor = ColorUtility.LightenColor(tooltipItem.color, 0.1f);
                    fillColor      = ColorUtility.LightenColor(tooltipItem.color, 0.1f);
                }
                else if (adornmentSnapshot.highlightMode == HighlightMode.Dark)
                {
                    highlightColor = ColorUtility.DarkenColor(tooltipItem.color, 0.1f);
                    fillColor      = ColorUtility.DarkenColor(tooltipItem.color, 0.1f);
                }
                else
                {
                    highlightColor = adornmentSnapshot.highlightStrokeColor;
                    fillColor      = adornmentSnapshot.highlightFillColor;
                }
				float radius;
				// Ohlc, Candlestick, Pie, Funnel and OutlierPoint draw no highlight here, and
				// types not listed fall through with nothing drawn.
				switch (tooltipItem.seriesType)
				{
					case CombinedDataItemType.Ohlc:
						break;
					case CombinedDataItemType.Candlestick:
						break;
					case CombinedDataItemType.Pie:
						break;
					case CombinedDataItemType.Funnel:
						break;
					case CombinedDataItemType.OutlierPoint:
						break;
					case CombinedDataItemType.Column:
						// Column items get a rectangle over their own bounds, filled and stroked
						// with the colors chosen above.
						canvas.DrawRect(ctx, tooltipItem.bounds.X, tooltipItem.bounds.Y, tooltipItem.bounds.Width,
							tooltipItem.bounds.Height, fillColor, highlightColor,
							adornmentSnapshot.highlightStrokeWidth);
						break;
					case CombinedDataItemType.Line:
					case CombinedDataItemType.Area:
					case CombinedDataItemType.Spline:
					case CombinedDataItemType.SplineArea:
					{
						// Line-style markers are only drawn when no values are combined into
						// intervals, since a combined point would not match one marker.
						if (adornmentSnapshot.valueInterval != 1) break;
						var markerRadius = ((SeriesSnapshotBase) adornmentSnapshot.chartSnapshot).markerRadius;

						// The marker uses the raw series color with no stroke, not the lightened
						// or darkened highlight color.
						canvas.DrawCircle(ctx, tooltipItem.point.X, tooltipItem.point.Y, markerRadius,
							tooltipItem.color, 0,
							0f);
						break;
					}
					case CombinedDataItemType.Scatter:
					case CombinedDataItemType.Bubble:
					case CombinedDataItemType.ScatterLine:
						// Scatter, bubble and scatter-line items carry their own radius, so the
						// ring matches the drawn point size.
						radius = (float) tooltipItem.radius;
						canvas.DrawCircle(ctx, tooltipItem.point.X, tooltipItem.point.Y, radius, fillColor, 0,
							0f);
						break;
				}
            }
        }
    }
}
