/*
 * Holds one slice's state for a slice chart: its value, label, legend text, label layout, colors,
 * stroke, percentage and flags for validity, visibility, selection, the others slice, explosion
 * and label visibility. CopyTo copies this slice onto another, and Transition blends selected
 * numeric and color fields from this slice toward another slice's values during an animation.
 * ContainsPoint is a hit test that subclasses can override.
 */
using Foundation;

namespace Infragistics
{
	public class SliceBase
	{
		public double value = 0;
		public string label;
		public string legend;
		public float labelPositionX;
		public float labelPositionY;
		public NativeSize labelSize;
		public int index;

		public int fillColor;
		public int strokeColor;
		public float strokeWidth;
		public float percentage;
		public string percentageFormatted;

		public bool isValid = false;
		public bool isVisible = false;
		public bool isSelected = false;
		public bool isOthersSlice = false;
		public bool isExploded = false;
		public bool isLabelVisible = false;

		public SliceBase() 
		{
			labelPositionX = 0;
			labelPositionY = 0;
			labelSize = new NativeSize(0f, 0f);
		}

		/// <summary>
		/// Assigns every field of this slice to next, so next ends up with the same value, layout,
		/// colors and flags.
		/// </summary>
		public virtual void CopyTo(SliceBase next)
		{
			next.value = value;
			next.label = label;
			next.legend = legend;
			next.labelSize = labelSize;
			next.labelPositionX = labelPositionX;
			next.labelPositionY = labelPositionY;
			next.index = index;
			next.fillColor = fillColor;
			next.strokeColor = strokeColor;
			next.strokeWidth = strokeWidth;
			next.percentage = percentage;
			next.percentageFormatted = percentageFormatted;
			next.isValid = isValid;
			next.isVisible = isVisible;
			next.isSelected = isSelected;
			next.isLabelVisible = isLabelVisible;
			next.isOthersSlice = isOthersSlice;
			next.isExploded = isExploded;
		}

		/// <summary>
		/// Only value, fill and stroke colors, stroke width and percentage are blended; each result
		/// is written back into next, replacing its own value. Label, positions, index and all
		/// flags keep next's values.
		/// </summary>
		public virtual void Transition(SliceBase next, double percent)
		{
			next.value = (double)CPMathUtility.TransitionDouble(value, next.value, percent);
			next.fillColor = (int)ColorUtility.TransitionColor(fillColor, next.fillColor, percent);
			next.strokeColor = (int)ColorUtility.TransitionColor(strokeColor, next.strokeColor, percent);
			next.strokeWidth = (float)CPMathUtility.TransitionNativeNumber(strokeWidth, next.strokeWidth, percent);
			next.percentage = (float)CPMathUtility.TransitionNativeNumber(percentage, next.percentage, percent);
		}

		/// <summary>
		/// Base slices never report a hit; subclasses that know their geometry override this.
		/// </summary>
		public virtual bool ContainsPoint(SliceChartSnapshot snapshot, float x, float y)
		{
			return false;
		}
	}
}
