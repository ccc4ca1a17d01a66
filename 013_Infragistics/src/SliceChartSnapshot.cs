/*
 * Builds the slice list for pie-style charts from raw values and labels. CalculateTotal sums the
 * positive values. CalculateSlices then turns each value into a slice with a percentage, colors
 * and a formatted label, and lumps small slices into one synthetic Others slice. Visible slices
 * are addressed by position through visibleSlices, and the Others slice, when present, takes the
 * position after the last visible slice; ResolveVisibleSliceAtIndex, the legend methods and
 * Transition all rely on this ordering. CopyTo gives the target its own slice objects made through
 * CreateSlice, and Transition interpolates style values from this snapshot into a target snapshot.
 */
using System;

namespace Infragistics
{
	public abstract class SliceChartSnapshot : LegendSnapshotBase
	{
		/// <summary>
		/// Marks the Others slice. It is the index given to the synthetic slice and the value
		/// looked up in selectedSlices and explodedSlices to select or explode it.
		/// </summary>
		public const int OthersSliceIndex = -2;

		public double[] values;
		public float valueTotal;
		public CPList labels;
		public CPList slices;
		/// <summary>
		/// Data indices of the slices drawn on their own, in data order. CalculateSlices fills it,
		/// and it excludes slices lumped into Others.
		/// </summary>
		public int[] visibleSlices;
		public int[] selectedSlices;
		public int[] explodedSlices;
		public float explosionAnimationDuration;
		/// <summary>
		/// Number of legend and drawing positions: visibleSlices.Length plus one when an Others
		/// slice exists. CalculateTotal resets it to zero, so IsValid stays false until
		/// CalculateSlices runs.
		/// </summary>
		public int visibleSliceCount;

		public string othersSliceText;
		public int othersSliceFillColor;
		public int othersSliceOutlineColor;
		public float othersSliceOutlineStrokeWidth;
		public float othersSliceThreshold;
		public OthersThresholdType othersSliceThresholdType;
		/// <summary>
		/// Sum of the values lumped into Others; it is reset to zero when only one slice qualified.
		/// </summary>
		public float othersTotal;
		public SliceBase othersSlice;
		public int[] othersSlices;

		public bool includeZeroValuesInLegend;
		public string longestLabel;
		public string formattedLongestLabel;
		public NativeSize longestLabelSize;
		public int[] fillColors;
		public int[] outlineColors;
		public float outlineStrokeWidth;
		public int selectedSliceOutlineColor;
		public int selectedSliceColor;
		public float selectedSliceOutlineStrokeWidth;
		public float fontSizeToUse;

		public SliceLabelType labelType;
		public float[] legendPositions;

		public  FormatSettingsNumberType valueFormatType;
		public int valueFormatFractionDigits;
		public FormatSettingsNegativeNumberMode valueFormatNegativeMode;
		public bool valueFormattingShowGroupingSeparator;
		public CPMKFormattingType valueFormatMKFormatting;
		public string valueFormatCurrencySymbol;
		public string valueFormatLocale;

		/// <summary>
		/// When true, a slice's palette color comes from its data index, so colors stay fixed as
		/// slices hide. When false, colors follow visible position, so drawn slices use consecutive
		/// palette entries.
		/// </summary>
		public bool applyColorsToNonVisibleSlices;

		/// <summary>
		/// With setDefaults false, every field keeps its language default (null arrays and lists)
		/// until CopyTo fills it, which is the pattern SnapshotView uses for copies.
		/// </summary>
		public SliceChartSnapshot(string contextId, bool setDefaults) : base(contextId, setDefaults)
		{
			if (setDefaults)
			{
				this.slices = new CPList();
				this.values = new double[0];
				this.labels = new CPList();
				this.includeZeroValuesInLegend = false;
				this.applyColorsToNonVisibleSlices = true;
				this.visibleSlices = new int[0];
				this.selectedSlices = new int[0];
				this.explodedSlices = new int[0];
				this.othersSlices = new int[0];
				this.explosionAnimationDuration = 0.25f;

				this.selectedSliceOutlineColor = ColorUtility.CreateColor(255, 0, 0, 0);
				this.selectedSliceColor = ColorUtility.CreateColor(255, 200, 100, 200);

				// Slices take palette entries by index modulo the length, so with five entries the
				// sixth slice reuses the first color.
				this.fillColors = new int[5];
				this.outlineColors = new int[1];

				this.fillColors[0] = ColorUtility.CreateColor(255, 10, 130, 150);
				this.fillColors[1] = ColorUtility.CreateColor(255, 100, 60, 160);
				this.fillColors[2] = ColorUtility.CreateColor(255, 250, 200, 50);
				this.fillColors[3] = ColorUtility.CreateColor(255, 130, 230, 150);
				this.fillColors[4] = ColorUtility.CreateColor(255, 90, 50, 220);

				this.outlineColors[0] = ColorUtility.CreateColor(255, 0, 0, 0);

				this.othersSliceText = "Others";
				// With the Percent type, a slice under 3 percent of the total goes into Others.
				this.othersSliceThreshold = 3;
				this.othersSliceThresholdType = OthersThresholdType.Percent;
				this.labelType = SliceLabelType.LabelAndPercentage;

				this.valueFormatFractionDigits = 2;
				this.valueFormatNegativeMode = FormatSettingsNegativeNumberMode.DashNoSpace;
				this.valueFormatMKFormatting = CPMKFormattingType.None;
				this.valueFormatType = FormatSettingsNumberType.Default;
				this.valueFormattingShowGroupingSeparator = true;
				this.valueFormatCurrencySymbol = "$";

			}
		}

		public abstract SliceBase CreateSlice();

		/// <summary>
		/// Only values above zero are added, so negatives and zeros do not count toward
		/// percentages: values [50, -5, 30] give a total of 80. CalculateSlices divides by this
		/// total, so this method must run first.
		/// </summary>
		protected virtual void CalculateTotal()
		{
			this.valueTotal = 0;
			this.visibleSliceCount = 0;

			int pieces = this.values.Length;

			for (int i = 0; i < pieces; i++)
			{
				float val = (float)this.values[i];
				if (val > 0)
				{
					this.valueTotal += val;
				}
			}
		}

		/// <summary>
		/// The frame starts at the legend offsets and shrinks by them, so a snapshot 300 wide with
		/// a left offset of 100 gets a frame from x 100 with width 200.
		/// </summary>
		protected virtual void CalculateSizeInfo()
		{
			this.canvasFrameX = this.legendLeftOffset;
			this.canvasFrameY = this.legendTopOffset;
			this.canvasFrameWidth = this.Width - this.legendLeftOffset;
			this.canvasFrameHeight = this.Height - this.legendTopOffset;
		}

		/// <summary>
		/// True once CalculateSlices found at least one visible slice or an Others slice.
		/// </summary>
		public override bool IsValid()
		{
			return this.visibleSliceCount > 0;
		}

		/// <summary>
		/// Adornments span the whole snapshot rather than the canvas frame the base class uses.
		/// </summary>
		public override NativeRect GetAdornmentBounds()
		{
			return new NativeRect(0, 0, this.Width, this.Height);
		}

		/// <summary>
		/// Rebuilds slices from values in two passes. The first pass creates one slice per value
		/// and classifies each valid one as visible or Others. The second pass fills visibleSlices
		/// and othersSlices, formats labels and tracks the longest one; then the Others slice is
		/// built. Example with total 100, values [50, 40, 2, 1, 7] and a 3 percent threshold:
		/// slices 2 and 3 go to Others with total 3, visibleSlices is [0, 1, 4], othersSlices is
		/// [2, 3] and visibleSliceCount is 4.
		/// </summary>
		protected virtual void CalculateSlices()
		{
			this.slices.Clear();

			int pieces = this.values.Length;
			int visCount = 0;
			int othersCount = 0;

			this.othersTotal = 0;
			this.othersSlice = null;
			// The Others text seeds the longest label, so it counts even when no visible label is
			// longer.
			this.formattedLongestLabel = this.othersSliceText;

			SliceBase lastOthersSlice = null;

			for (int i = 0; i < pieces; i++)
			{
				float val = (float)this.values[i];

				SliceBase slice = this.CreateSlice();
				slice.value = val;
				// labels must hold at least as many entries as values, since each index is read
				// here.
				slice.label = slice.legend = (string)this.labels[i];
				slice.index = i;

				slice.strokeWidth = this.outlineStrokeWidth;
				// Negative values are never valid, and zero counts only when
				// includeZeroValuesInLegend is set. Invalid slices stay in slices but are neither
				// visible nor in Others.
				slice.isValid = val > 0 || (this.includeZeroValuesInLegend && val == 0);
				slice.isSelected = ArrayUtility.ArrayContains(i, this.selectedSlices) != -1;
				slice.isExploded = ArrayUtility.ArrayContains(i, this.explodedSlices) != -1;

				if (this.applyColorsToNonVisibleSlices)
				{
					slice.fillColor = this.fillColors[i % this.fillColors.Length];
					slice.strokeColor = this.outlineColors[i % this.outlineColors.Length];
				}

				this.slices.Add(slice);

				if (slice.isValid)
				{
					// percentages
					slice.percentage = (val / this.valueTotal) * 100;
					// Fractions within 0.049 of a whole number request zero digits and others
					// request one: 25.02 and 49.98 request zero digits, while 33.33 requests one.
					var  isEdgeCase = (Math.Abs(slice.percentage % 1) <= 0.049f || Math.Abs(slice.percentage % 1) >= 0.95f);
					slice.percentageFormatted =
						NativeUtility.Utility().ConvertNumberToString(slice.percentage, isEdgeCase ? 0 : 1, false) +
						"%";

					// if the value is under the threshold, set it up to get lumped into the "Others" slice
					if ((val != 0) && 
						(	(this.othersSliceThresholdType == OthersThresholdType.Value && val < this.othersSliceThreshold) || 
							(this.othersSliceThresholdType == OthersThresholdType.Percent && slice.percentage < this.othersSliceThreshold)
						))
					{
						// The val != 0 test keeps zero values included for the legend out of
						// Others, so they stay visible. The Value type compares the raw value with
						// the threshold, and the Percent type compares the percentage.
						othersCount++;
						slice.isOthersSlice = true;
						lastOthersSlice = slice;
						this.othersTotal += val;
					}
					else
					{
						visCount++;
						slice.isVisible = true;
					}
				}
			}	

			// A single small slice is not lumped; it is turned back into a normal visible slice,
			// so Others appears only for two or more slices. With values [50, 48, 2] and a 3
			// percent threshold, slice 2 stays visible and no Others slice is made.
			if (othersCount == 1)
			{
				othersCount = 0;
				visCount++;
				// set the "others" slice back to normal
				lastOthersSlice.isOthersSlice = false;
				lastOthersSlice.isVisible = true;
				this.othersTotal = 0;
			}

			// The arrays are sized from the first-pass counts, so the second pass can fill them by
			// running position.
			this.visibleSlices = new int[visCount];
			this.othersSlices = new int[othersCount];

			int vis = 0;
			int other = 0;
			for (int i = 0; i < pieces; i++)
			{
				SliceBase slice = (SliceBase)this.slices[i];

				if (slice.isOthersSlice)
				{
					this.othersSlices[other] = i;
					other++;
				}

				if (slice.isVisible)
				{
					this.visibleSlices[vis] = i;

					var percentageLabel = " (" + slice.percentageFormatted;
					percentageLabel = percentageLabel + ")";

					// The value label is built for every visible slice whatever labelType is,
					// using the valueFormat settings.
					var labelForValue = ChartsUtility.LabelForValue(slice.value,
						this.valueFormatMKFormatting,
						this.valueFormatNegativeMode,
						this.valueFormatType,
						this.valueFormatFractionDigits,
						this.valueFormattingShowGroupingSeparator,
						this.valueFormatCurrencySymbol,
						this.valueFormatLocale);
					

					// vis is the slice's visible position, so four visible slices with a
					// five-color palette get colors 0 to 3 whatever their data indices.
					if (this.applyColorsToNonVisibleSlices == false)
					{
						slice.fillColor = this.fillColors[vis % this.fillColors.Length];
						slice.strokeColor = this.outlineColors[vis % this.outlineColors.Length];
					}

					// None still shows the percentage, and LabelAndPercentage turns a label
					// "Apples" at 25% into "Apples (25%)". A label type matched by none of these
					// branches keeps the raw label.
					if (this.labelType == SliceLabelType.None)
					{
						slice.label = slice.percentageFormatted;
					}
					else if (this.labelType == SliceLabelType.Value)
					{
						slice.label = labelForValue;
					}
					else if (this.labelType ==  SliceLabelType.LabelAndPercentage)
					{
						slice.label = slice.label + percentageLabel;
					}
					else if (this.labelType == SliceLabelType.ValueAndPercentage)
					{
						slice.label = labelForValue + percentageLabel;
					}

					// Length in characters, not measured width, decides the longest label.
					if (slice.label.Length > this.formattedLongestLabel.Length)
					{
						this.formattedLongestLabel = slice.label;
					}

					vis++;
				}
			}
			// other is above zero exactly when othersCount is, so the count includes the Others
			// position.
			this.visibleSliceCount = vis + (other > 0 ? 1 : 0);
						

			if (othersCount > 0)
			{
				SliceBase slice = this.CreateSlice();

				slice.label = slice.legend = this.othersSliceText;
				slice.value = this.othersTotal;
				slice.percentage = (this.othersTotal / this.valueTotal) * 100;
				var isEdgeCase = (Math.Abs(slice.percentage % 1) <= 0.049f || Math.Abs(slice.percentage % 1) >= 0.95f);
				slice.percentageFormatted =
					NativeUtility.Utility().ConvertNumberToString(slice.percentage, isEdgeCase ? 0 : 1, false) +
					"%";
				slice.index = OthersSliceIndex;
				// With applyColorsToNonVisibleSlices, the Others color index is one past the last
				// data index (pieces). Otherwise it is the count of visible positions, which
				// already includes Others. Four data slices give index 4, and three visible slices
				// plus Others also give 4.
				int colorIndex = this.applyColorsToNonVisibleSlices ? pieces : this.visibleSliceCount;
				// A zero Others color means unset, so the palette color is used instead; the same
				// holds for the outline below.
				slice.fillColor = this.othersSliceFillColor == 0 ? this.fillColors[colorIndex % this.fillColors.Length] : this.othersSliceFillColor;
				slice.strokeColor = this.othersSliceOutlineColor == 0 ? this.outlineColors[colorIndex % this.outlineColors.Length] : this.othersSliceOutlineColor;
				slice.strokeWidth = this.othersSliceOutlineStrokeWidth;

				slice.isValid = true;
				slice.isVisible = true;
				slice.isOthersSlice = true;
				// The Others slice is selected or exploded by listing OthersSliceIndex in
				// selectedSlices or explodedSlices.
				slice.isSelected = ArrayUtility.ArrayContains(OthersSliceIndex, this.selectedSlices) != -1;
				slice.isExploded = ArrayUtility.ArrayContains(OthersSliceIndex, this.explodedSlices) != -1;

				this.othersSlice = slice;
			}
		}

		/// <summary>
		/// Positions below visibleSlices.Length return the data slice, the next position returns
		/// the Others slice, and later ones return null. With visibleSlices [0, 1, 4] and a count
		/// of 4, position 2 gives slice 4, position 3 gives Others and position 4 gives null.
		/// </summary>
		public virtual SliceBase ResolveVisibleSliceAtIndex(int index)
		{
			if (index < this.visibleSliceCount)
			{
				if (index >= this.visibleSlices.Length)
				{
					return this.othersSlice;
				}
				else
				{
					return (SliceBase)this.slices[this.visibleSlices[index]];
				}
			}
			return null;
		}

		public override int GetSeriesCount()
		{
			// All slices form a single legend series, present only while something is visible.
			return (this.visibleSliceCount > 0) ? 1 : 0;
		}

		/// <summary>
		/// Returns the raw text from labels rather than the formatted slice.label, so legend
		/// entries carry no percentage or value text; the Others position gets othersSliceText.
		/// </summary>
		public override string GetLabelForLegend(int seriesIndex, int itemIndex)
		{
			if (itemIndex < this.visibleSliceCount)
			{
				if (itemIndex >= this.visibleSlices.Length)
				{
					return this.othersSliceText;
				}
				else
				{
					return (string)this.labels[this.visibleSlices[itemIndex]];
				}
			}
			return "";
		}

		public override float[] GetLegendPositions(int seriesIndex)
		{
			// A fresh zeroed array of four floats per legend item, also kept in legendPositions.
			this.legendPositions = new float[this.visibleSliceCount * 4];
			return this.legendPositions;
		}

		public override int GetNumberOfLegendItemsInSeries(int seriesIndex)
		{
			return this.visibleSliceCount;
		}

		/// <summary>
		/// Expects snapshot to be a SliceChartSnapshot, since the cast throws otherwise. slices and
		/// othersSlice are first assigned from this snapshot and later replaced with new objects.
		/// </summary>
		public override void CopyTo(SnapshotBase snapshot)
		{
			base.CopyTo(snapshot);

			SliceChartSnapshot slicedSnapshot = (SliceChartSnapshot)snapshot;

			slicedSnapshot.slices = ArrayUtility.CopyCPList(this.slices);
			slicedSnapshot.explosionAnimationDuration = this.explosionAnimationDuration;
			slicedSnapshot.othersSliceThresholdType = this.othersSliceThresholdType;
			slicedSnapshot.othersSlice = this.othersSlice;
			slicedSnapshot.othersTotal = this.othersTotal;
			slicedSnapshot.includeZeroValuesInLegend = this.includeZeroValuesInLegend;
			slicedSnapshot.values = ArrayUtility.CopyDoubleArray(this.values);
			slicedSnapshot.labels = ArrayUtility.CopyCPList(this.labels);
			slicedSnapshot.fillColors = ArrayUtility.CopyColorArray(this.fillColors);
			slicedSnapshot.outlineColors = ArrayUtility.CopyColorArray(this.outlineColors);
			slicedSnapshot.visibleSlices = ArrayUtility.CopyIntArray(this.visibleSlices);
			slicedSnapshot.selectedSlices = ArrayUtility.CopyIntArray(this.selectedSlices);
			slicedSnapshot.explodedSlices = ArrayUtility.CopyIntArray(this.explodedSlices);
			slicedSnapshot.othersSlices = ArrayUtility.CopyIntArray(this.othersSlices);
			slicedSnapshot.legendPositions = ArrayUtility.CopyNativeNumberArray(this.legendPositions);
			slicedSnapshot.longestLabel = this.longestLabel;
			slicedSnapshot.formattedLongestLabel = this.formattedLongestLabel;
			slicedSnapshot.longestLabelSize = this.longestLabelSize;
			slicedSnapshot.fontName = this.fontName;
			slicedSnapshot.fontSizeToUse = this.fontSizeToUse;
			slicedSnapshot.outlineStrokeWidth = this.outlineStrokeWidth;
			slicedSnapshot.selectedSliceOutlineColor = this.selectedSliceOutlineColor;
			slicedSnapshot.selectedSliceColor = this.selectedSliceColor;
			slicedSnapshot.selectedSliceOutlineStrokeWidth = this.selectedSliceOutlineStrokeWidth;
			slicedSnapshot.valueTotal = this.valueTotal;
			slicedSnapshot.visibleSliceCount = this.visibleSliceCount;
			slicedSnapshot.othersSliceFillColor = this.othersSliceFillColor;
			slicedSnapshot.othersSliceOutlineColor = this.othersSliceOutlineColor;
			slicedSnapshot.othersSliceOutlineStrokeWidth = this.othersSliceOutlineStrokeWidth;
			slicedSnapshot.othersSliceText = this.othersSliceText;
			slicedSnapshot.othersSliceThreshold = this.othersSliceThreshold;
			slicedSnapshot.labelType = this.labelType;
			slicedSnapshot.valueFormatType = this.valueFormatType;
			slicedSnapshot.valueFormatFractionDigits = this.valueFormatFractionDigits;
			slicedSnapshot.valueFormatNegativeMode = this.valueFormatNegativeMode;
			slicedSnapshot.valueFormatMKFormatting = this.valueFormatMKFormatting;
			slicedSnapshot.valueFormatCurrencySymbol = this.valueFormatCurrencySymbol;
			slicedSnapshot.valueFormattingShowGroupingSeparator = this.valueFormattingShowGroupingSeparator;

			// Each slice is copied into a new object from this.CreateSlice, so Transition can
			// change the copy's slices without touching this snapshot's.
			CPList newSlices = new CPList();
			int cnt = this.slices.Count;

			for (int i = 0; i < cnt; i++)
			{
				SliceBase slice = (SliceBase)this.slices[i];
				SliceBase copy = this.CreateSlice();

				slice.CopyTo(copy);
				newSlices.Add(copy);
			}
			slicedSnapshot.slices = newSlices;

			if (this.othersSlice != null)
			{
				slicedSnapshot.othersSlice = this.CreateSlice();
				this.othersSlice.CopyTo(slicedSnapshot.othersSlice);
			}
			else
			{
				slicedSnapshot.othersSlice = null;
			}
		}

		/// <summary>
		/// This snapshot is the start state and newSnapshot the target. Style values are
		/// interpolated from this snapshot toward the target by percent and written into the
		/// target; SnapshotView passes a fresh copy of the end state. Expects a SliceChartSnapshot.
		/// </summary>
		public override void Transition(SnapshotBase newSnapshot, double percent)
		{
			base.Transition(newSnapshot, percent);

			SliceChartSnapshot sliceSnapshot = (SliceChartSnapshot)newSnapshot;

			// Get Transitioned values out and use them to transition all properties
			ArrayUtility.TransitionDoubleArray(this.values, sliceSnapshot.values, percent);
			sliceSnapshot.outlineStrokeWidth = CPMathUtility.TransitionNativeNumber(this.outlineStrokeWidth, sliceSnapshot.outlineStrokeWidth, percent);
			sliceSnapshot.selectedSliceOutlineColor = ColorUtility.TransitionColor(this.selectedSliceOutlineColor, sliceSnapshot.selectedSliceOutlineColor, percent);
			sliceSnapshot.selectedSliceColor = ColorUtility.TransitionColor(this.selectedSliceColor, sliceSnapshot.selectedSliceColor, percent);
			sliceSnapshot.selectedSliceOutlineStrokeWidth = CPMathUtility.TransitionNativeNumber(this.selectedSliceOutlineStrokeWidth, sliceSnapshot.selectedSliceOutlineStrokeWidth, percent);
			sliceSnapshot.othersSliceFillColor = ColorUtility.TransitionColor(this.othersSliceFillColor, sliceSnapshot.othersSliceFillColor, percent);
			sliceSnapshot.othersSliceOutlineColor = ColorUtility.TransitionColor(this.othersSliceOutlineColor, sliceSnapshot.othersSliceOutlineColor, percent);
			sliceSnapshot.othersSliceOutlineStrokeWidth = CPMathUtility.TransitionNativeNumber(this.othersSliceOutlineStrokeWidth, sliceSnapshot.othersSliceOutlineStrokeWidth, percent);
			sliceSnapshot.othersSliceThreshold = CPMathUtility.TransitionNativeNumber(this.othersSliceThreshold, sliceSnapshot.othersSliceThreshold, percent);

			// Only positions visible in both snapshots are paired. Slices the update adds past this
			// snapshot's visible count keep their target state.
			for (int i = 0; i < Math.Min(this.visibleSliceCount, sliceSnapshot.visibleSliceCount); i++)
			{
				// Both positions are below each snapshot's visibleSliceCount, so neither call
				// returns null. The Others slice pairs with whatever slice sits at the same
				// position in the other snapshot.
				SliceBase thisSlice = this.ResolveVisibleSliceAtIndex(i);
				SliceBase that = sliceSnapshot.ResolveVisibleSliceAtIndex(i);

				thisSlice.Transition(that, percent);
			}
		}

		protected override bool skipEmptyLabels()
		{
			return true;
		}
	}
}
