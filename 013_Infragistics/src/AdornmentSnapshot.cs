/*
 * Holds the per-render values an adornment draws with: the chart snapshot it belongs to, a data
 * point index, and the colors, stroke, font and pin settings for crosshairs, tooltips and
 * highlights. The constructor passes both arguments straight to LegendSnapshotBase.
 */
using System;

namespace Infragistics
{
	public class AdornmentSnapshot : LegendSnapshotBase
	{
		public SnapshotBase chartSnapshot;
		public int dataPointIndex;
		public float valueInterval;
		public int crosshairsColor;
		public int tooltipBackground;
		public int tooltipBorderColor;
		public float tooltipBorderThickness;
		public TooltipPinLocation tooltipPinLocation;
		public NativePoint tooltipPinPoint;
		public String tooltipFontName;
		public float tooltipFontSize;
		public int tooltipLabelColor;
		public CPList tooltipItems;
		public int highlightStrokeColor;
		public float highlightStrokeWidth;
		public int highlightFillColor;
		public HighlightMode highlightMode;

		public AdornmentSnapshot(String contextId, bool setDefaults) : base(contextId, setDefaults)
		{
			
		}
	}
}
