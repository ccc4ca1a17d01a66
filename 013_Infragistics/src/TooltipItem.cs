/*
 * Carries the data for one tooltip entry: position, value, formatted strings, series identity and
 * arc geometry. Clone produces a field-by-field copy.
 */
using System.Windows;

namespace Infragistics
{
	public class TooltipItem
	{
		#region Members
		public int color;
		public double value;
		public double x;
		public double y;
		public double radius;
		public long date;
		public string valueLabel;
		public NativePoint point;
		public NativeRect bounds;
		public string seriesKey;
		public CombinedDataItemType seriesType;
		public int index;
		public float innerExtent;
		public float outerExtent;
		public float startAngle;
		public float endAngle;
		public int numberOfStacks;
		public CPList propertyNames;
		public string legendText;
		public string valueFormatted;
		public string percentage;
		public string title;
		public bool isSpacer;
		public int seriesIndex;
		public double distanceFromTouchPoint;
		public float adjustedYPosition;
		#endregion
		/// <summary>
		/// color, index and seriesIndex start at -1, numbers at zero and bounds at a zero
		/// rectangle; strings and propertyNames stay null.
		/// </summary>
		public TooltipItem()
		{
			this.color = this.index = this.seriesIndex = -1;
			this.value = this.x = this.y = this.radius = 0;
			this.date = 0;
			this.innerExtent = this.outerExtent = 0;
			this.startAngle = this.endAngle = 0;
			this.numberOfStacks = 0;
			this.bounds = new NativeRect(0, 0, 0, 0);
		}

		/// <summary>
		/// Reads from point, not from the separate x and y fields.
		/// </summary>
		public double pointX
		{
			get { return this.point.X; }
		}

		public double pointY
		{
			get { return this.point.Y; }
		}

		/// <summary>
		/// Reference fields such as propertyNames are assigned rather than copied, so the clone
		/// shares the same list with this item.
		/// </summary>
		public TooltipItem Clone()
		{
			return new TooltipItem()
			{
				color = this.color,
				value = this.value,
				x = this.x,
				y = this.y,
				radius = this.radius,
				date = this.date,
				valueLabel = this.valueLabel,
				point = this.point,
				bounds = this.bounds,
				seriesKey = this.seriesKey,
				seriesType = this.seriesType,
				index = this.index,
				innerExtent = this.innerExtent,
				outerExtent = this.outerExtent,
				startAngle = this.startAngle,
				endAngle = this.endAngle,
				numberOfStacks = this.numberOfStacks,
				propertyNames = this.propertyNames,
				legendText = this.legendText,
				valueFormatted = this.valueFormatted,
				percentage = this.percentage,
				title = this.title,
				isSpacer = this.isSpacer,
				seriesIndex = this.seriesIndex,
				distanceFromTouchPoint = this.distanceFromTouchPoint
			};
		}
	}
}
