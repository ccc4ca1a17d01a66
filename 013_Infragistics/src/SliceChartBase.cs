/*
 * Exposes slice-chart settings as properties that read and write the current snapshot
 * (_lastSnapshot, cast to SliceChartSnapshot or LegendSnapshotBase), so each property is stored in
 * that snapshot. SetData, SetRawData and ClearData fill or empty the snapshot's values and labels.
 * The selection and explode methods flip per-slice flags and keep the snapshot's selectedSlices
 * and explodedSlices index arrays in step, using -2 for the others slice.
 * InitializeSnapshotTransition pads the starting snapshot so it lines up with the target before
 * animation. Canvas pointer and touch-up events are forwarded to a single registered handler each,
 * and the highlight methods move fade-in and fade-out indices and alphas on the snapshot.
 */
using System;
using System.Collections.Generic;
using System.Windows.Media;

using Foundation;

namespace Infragistics
{
	public abstract class SliceChartBase : AnimatedSnapshotView
	{
		/// <summary>
		/// Index callers pass to the selection and explode methods to address snapshot.othersSlice
		/// instead of an entry in snapshot.slices.
		/// </summary>
		private const int SNAPSHOT_OTHERS_SLICE_INDEX = -2;
		/// <summary>
		/// Data index meaning no highlighted item in the adornment methods.
		/// </summary>
		private const int SNAPSHOT_DATA_INDEX_NONE = -1;
		/// <summary>
		/// Minimum fade alphas chosen by MinimumFadeAlphaResolved: the first when
		/// UsingClickAdorners is true, the other otherwise.
		/// </summary>
		private const int ADORNMENT_MIN_FADE_ALPHA_TOUCH = 51;
		private const int ADORNMENT_MIN_FADE_ALPHA_NON_TOUCH = 128;

		#region Init
		public SliceChartBase(string contextId) : base(contextId) { }
		#endregion

		#region Properties

		/// <summary>
		/// Each property below casts _lastSnapshot directly, so the current snapshot must be a
		/// SliceChartSnapshot (or LegendSnapshotBase for the last few), or the cast throws.
		/// </summary>
		public bool IncludeZeroValuesInLegend
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).includeZeroValuesInLegend; }
			set { ((SliceChartSnapshot)_lastSnapshot).includeZeroValuesInLegend = value; }
		}

		public LegendLocation LegendLocation
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).legendLocation; }
			set { ((SliceChartSnapshot)_lastSnapshot).legendLocation = value; }
		}

		public float LegendFontSize
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).legendFontSize; }
			set { ((SliceChartSnapshot)_lastSnapshot).legendFontSize = value; }
		}

		public float OutlineStrokeWidth
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).outlineStrokeWidth; }
			set { ((SliceChartSnapshot)_lastSnapshot).outlineStrokeWidth = value; }
		}

		/// <summary>
		/// Colors are kept in the snapshot as ints and converted to and from the platform Color on
		/// every get and set.
		/// </summary>
		public Color SelectedSliceOutlineColor
		{
			get { return ColorUtility.ConvertToNative(((SliceChartSnapshot)_lastSnapshot).selectedSliceOutlineColor); }
			set { ((SliceChartSnapshot)_lastSnapshot).selectedSliceOutlineColor = ColorUtility.ConvertToInt(value); }
		}

		public Color SelectedSliceFillColor
		{
			get { return ColorUtility.ConvertToNative(((SliceChartSnapshot)_lastSnapshot).selectedSliceColor); }
			set { ((SliceChartSnapshot)_lastSnapshot).selectedSliceColor = ColorUtility.ConvertToInt(value); }
		}

		public float SelectedSliceOutlineWidth
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).selectedSliceOutlineStrokeWidth; }
			set { ((SliceChartSnapshot)_lastSnapshot).selectedSliceOutlineStrokeWidth = value; }
		}


		public string OthersSliceText
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).othersSliceText; }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceText = value; }
		}

		public Color OthersSliceColor
		{
			get { return ColorUtility.ConvertToNative(((SliceChartSnapshot)_lastSnapshot).othersSliceFillColor); }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceFillColor = ColorUtility.ConvertToInt(value); }
		}

		/// <summary>
		/// Read-only; the value to pass to IsSliceSelected, SelectSliceAt, IsSliceExploded and
		/// ExplodeSliceAt to address the others slice.
		/// </summary>
		public int OthersSliceIndex
		{
			get { return SNAPSHOT_OTHERS_SLICE_INDEX; }
		}

		public Color OthersSliceOutlineColor
		{
			get { return ColorUtility.ConvertToNative(((SliceChartSnapshot)_lastSnapshot).othersSliceOutlineColor); }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceOutlineColor = ColorUtility.ConvertToInt(value); }
		}

		public float OthersSliceOutlineStrokeWidth
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).othersSliceOutlineStrokeWidth; }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceOutlineStrokeWidth = value; }
		}

		public float OthersSliceThreshold
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).othersSliceThreshold; }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceThreshold = value; }
		}

		public OthersThresholdType OthersSliceThresholdType
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).othersSliceThresholdType; }
			set { ((SliceChartSnapshot)_lastSnapshot).othersSliceThresholdType = value; }
		}

		public SliceLabelType LabelType
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).labelType; }
			set { ((SliceChartSnapshot)_lastSnapshot).labelType = value; }
		}

		public FormatSettingsNumberType ValueFormatType
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatType; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatType = value; }
		}

		public int ValueFormatFractionDigits
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatFractionDigits; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatFractionDigits = value; }
		}

		public FormatSettingsNegativeNumberMode ValueFormatNegativeMode
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatNegativeMode; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatNegativeMode = value; }
		}

		public CPMKFormattingType ValueFormatMKFormatting
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatMKFormatting; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatMKFormatting = value; }
		}

		public bool ValueFormatShowGroupingSeparator
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormattingShowGroupingSeparator = value; }
		}

		public string ValueFormatCurrencySymbol
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatCurrencySymbol; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatCurrencySymbol = value; }
		}

		public string ValueFormatLocale
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).valueFormatLocale; }
			set { ((SliceChartSnapshot)_lastSnapshot).valueFormatLocale = value; }
		}

		public bool ApplyColorsToNonVisibleSlices
		{
			get { return ((SliceChartSnapshot)_lastSnapshot).applyColorsToNonVisibleSlices; }
			set { ((SliceChartSnapshot)_lastSnapshot).applyColorsToNonVisibleSlices = value; }
		}

		public int HighlightIndex
		{
			// Reads the snapshot's current fade-in index, which the adornment methods below also
			// change.
			get { return ((LegendSnapshotBase)_lastSnapshot).highlightFadeInDataIndex; }
			set { ((LegendSnapshotBase)_lastSnapshot).highlightFadeInDataIndex = value; }
		}

		public bool DisplayTooltips
		{
			get { return ((LegendSnapshotBase)_lastSnapshot).displayTooltips; }
			set { ((LegendSnapshotBase)_lastSnapshot).displayTooltips = value; }
		}

		public bool UsingClickAdorners
		{
			get { return ((LegendSnapshotBase)_lastSnapshot).usingClickAdorners; }
			set { ((LegendSnapshotBase)_lastSnapshot).usingClickAdorners = value; }
		}
		#endregion

		#region Public Methods

		//This method is overridden in order to set a default zoom type for Slice Chart
		public override void Setup()
		{
			base.Setup();
			// Runs after base setup and sets MinMaxCategory zoom through SetZoomType.
			var sliceChartZoomTypeMap = ZoomType.MinMaxCategory;
			SetZoomType(sliceChartZoomTypeMap);
		}

		/// <summary>
		/// Replaces snapshot.fillColors with a new array of the same length as colors; an empty
		/// list gives an empty array. Every item must be a Color or the cast throws.
		/// </summary>
		public void SetColors(CPReadOnlyList colors)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			snapshot.fillColors = new int[colors.Count];
			for (int i = 0; i < colors.Count; i++)
			{
				Color color = (Color)colors[i];
				snapshot.fillColors[i] = ColorUtility.ConvertToInt(color);
			}
		}

		public int GetVisibleSliceCount()
		{
			return ((SliceChartSnapshot)_lastSnapshot).visibleSliceCount;
		}

		/// <summary>
		/// With -2 and no others slice, the answer is false. Any other index goes straight into
		/// snapshot.slices without a range check.
		/// </summary>
		public bool IsSliceSelected(int index)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			if (index == SNAPSHOT_OTHERS_SLICE_INDEX)
			{
				if (snapshot.othersSlice == null)
				{
					return false;
				}
			}

			SliceBase sliceToQuery = (index == SNAPSHOT_OTHERS_SLICE_INDEX) ? snapshot.othersSlice : (SliceBase)snapshot.slices[index];

			return sliceToQuery.isSelected;
		}

		/// <summary>
		/// Toggles selection of one slice. For example, with selectedSlices [1, 3] and slice 3
		/// selected, ArrayContains finds 3 at position 1, it is removed leaving [1], and the flag
		/// becomes false. With no others slice, -2 does nothing.
		/// </summary>
		public void SelectSliceAt(int index)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			if (index == SNAPSHOT_OTHERS_SLICE_INDEX)
			{
				if (snapshot.othersSlice == null)
				{
					return;
				}
			}

			SliceBase sliceToQuery = (index == SNAPSHOT_OTHERS_SLICE_INDEX) ? snapshot.othersSlice : (SliceBase)snapshot.slices[index];

			//if the given slice is currently selected, remove it from selectedSlices array.
			if (sliceToQuery.isSelected)
			{
				int selectedSlicesIndex = ArrayUtility.ArrayContains(index, snapshot.selectedSlices);
				if (selectedSlicesIndex != -1)
				{
					snapshot.selectedSlices = ArrayUtility.RemoveAtIndex(selectedSlicesIndex, snapshot.selectedSlices);
				}
			} 
			else //if the given slice is unselected, add it to the selectedSlices array.
			{
				// The contains check keeps each index at most once in selectedSlices.
				if (ArrayUtility.ArrayContains(index, snapshot.selectedSlices) == -1)
				{
					snapshot.selectedSlices = ArrayUtility.AddToArray(index, snapshot.selectedSlices);
				}
			}

			// The flag is flipped only after the array update, because the branch above depends on
			// its old value.
			sliceToQuery.isSelected = !sliceToQuery.isSelected;
		}

		/// <summary>
		/// Empties selectedSlices and clears isSelected on every slice and on the others slice when
		/// one exists.
		/// </summary>
		public void ClearSelectedSlices()
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			snapshot.selectedSlices = new int[0];
			for (int i = 0; i < snapshot.slices.Count; i++)
			{
				((SliceBase)snapshot.slices[i]).isSelected = false;
			}
			if (snapshot.othersSlice != null)
			{
				snapshot.othersSlice.isSelected = false;
			}
		}

		public bool IsSliceExploded(int index)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			if (index == SNAPSHOT_OTHERS_SLICE_INDEX)
			{
				if (snapshot.othersSlice == null)
				{
					return false;
				}
			}

			SliceBase sliceToQuery = (index == SNAPSHOT_OTHERS_SLICE_INDEX) ? snapshot.othersSlice : (SliceBase)snapshot.slices[index];

			return sliceToQuery.isExploded;
		}

		/// <summary>
		/// Same toggle pattern as SelectSliceAt, applied to isExploded and snapshot.explodedSlices.
		/// </summary>
		public void ExplodeSliceAt(int index)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			if (index == SNAPSHOT_OTHERS_SLICE_INDEX)
			{
				if (snapshot.othersSlice == null)
				{
					return;
				}
			}

			SliceBase sliceToQuery = (index == SNAPSHOT_OTHERS_SLICE_INDEX) ? snapshot.othersSlice : (SliceBase)snapshot.slices[index];

			//if the given slice has been exploded, remove it from explodedSlices array.
			if (sliceToQuery.isExploded)
			{
				int explodedSlicesIndex = ArrayUtility.ArrayContains(index, snapshot.explodedSlices);
				if (explodedSlicesIndex != -1)
				{
					snapshot.explodedSlices = ArrayUtility.RemoveAtIndex(explodedSlicesIndex, snapshot.explodedSlices);
				}
			}
			else //if the given slice is not exploded yet, add it to the explodedSlices array.
			{
				if (ArrayUtility.ArrayContains(index, snapshot.explodedSlices) == -1)
				{
					snapshot.explodedSlices = ArrayUtility.AddToArray(index, snapshot.explodedSlices);
				}
			}

			sliceToQuery.isExploded = !sliceToQuery.isExploded;
		}

		public void ClearExplodedSlices()
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			snapshot.explodedSlices = new int[0];
			for (int i = 0; i < snapshot.slices.Count; i++)
			{
				((SliceBase)snapshot.slices[i]).isExploded = false;
			}
			if (snapshot.othersSlice != null)
			{
				snapshot.othersSlice.isExploded = false;
			}
		}

		/// <summary>
		/// Passes numberProperty and labelProperty to the shared SetData helper. The resulting
		/// values and labels are used only when data has items; null or empty data gives empty
		/// arrays.
		/// </summary>
		public virtual void SetData(CPReadOnlyList data, string numberProperty, string labelProperty)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			DataInfo dataInfo = NativeUtility.Utility().SetData(
				data,
				numberProperty,
				null,
				null,
				null,
				null,
				labelProperty,
				null,
				null,
				_lastSnapshot.treatNullValuesAsZeroes,
				null);

			if (data != null && data.Count > 0)
			{
				snapshot.values = dataInfo.value1.values;
				snapshot.labels = dataInfo.labels;
			}
			else
			{
				snapshot.values = new double[0];
				snapshot.labels = new CPList();
			}

			// Read from dataInfo in both branches, so the helper's result is dereferenced even
			// when data is null or empty.
			snapshot.longestLabel = dataInfo.longestLabel;
		}

		public virtual void SetRawData(double[] data, object[] labels)
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			// An empty labels array becomes null, so empty and absent labels reach CreateDataInfo
			// the same way.
			if (labels != null && labels.Length == 0)
			{
				labels = null;
			}
			var dataInfo = DataInfo.CreateDataInfo(data, labels, _lastSnapshot.treatNullValuesAsZeroes);
			snapshot.values = dataInfo.value1.values;
			snapshot.labels = dataInfo.labels;
			snapshot.longestLabel = dataInfo.longestLabel;
		}

		/// <summary>
		/// Selection and explode states are cleared first, while the old slices are still in the
		/// snapshot, so their flags are reset before the collections are replaced.
		/// </summary>
		public virtual void ClearData()
		{
			SliceChartSnapshot snapshot = (SliceChartSnapshot)_lastSnapshot;
			ClearExplodedSlices();
			ClearSelectedSlices();
			snapshot.values = new double[0];
			snapshot.visibleSliceCount = 0;
			snapshot.visibleSlices = new int[0];
			snapshot.othersSlices = new int[0];
			snapshot.slices = new CPList();
			// The others slice becomes a fresh object rather than null, so later -2 queries reach
			// a real slice instead of returning early.
			snapshot.othersSlice = new SliceBase();
			snapshot.labels = new CPList();
			snapshot.formattedLongestLabel = "";
		}
		#endregion

		/// <summary>
		/// Pads the from snapshot so it can animate to the target. If from has 3 values and to has
		/// 5, indices 0–2 keep from's values and labels, indices 3 and 4 take to's, and two new
		/// slices are appended for them. If from is longer, its values and labels are cut to the
		/// target length.
		/// </summary>
		public override void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			base.InitializeSnapshotTransition(fromSnapshot, toSnapshot);
			SliceChartSnapshot from = (SliceChartSnapshot)fromSnapshot;
			SliceChartSnapshot to = (SliceChartSnapshot)toSnapshot;
			int fromLength = from.values.Length;
			int toLength = to.values.Length;
			if (fromLength != toLength)
			{
				double[] values = new double[toLength];
				CPList labels = new CPList();
				for (int i = 0; i < toLength; i++)
				{
					values[i] = i < fromLength ? from.values[i] : to.values[i];
					labels.Add(i < fromLength ? from.labels[i] : to.labels[i]);
					if (i >= fromLength)
					{
						SliceBase emptySlice = from.CreateSlice();
						// to.slices must already hold a slice for every index of to.values. The
						// new slice lands at index i only if from.slices had exactly fromLength
						// entries.
						SliceBase realSlice = (SliceBase)to.slices[i];
						// The new slice starts as a copy of its target; InitializeSliceTransition
						// then lets a subclass change that starting state.
						realSlice.CopyTo(emptySlice);
						from.slices.Add(emptySlice);
						InitializeSliceTransition(emptySlice, realSlice);
					}
				}
				from.values = values;
				from.labels = labels;
			}

			// An others slice that appears only in the target gets a starting copy in the same
			// way.
			if (from.othersSlice == null && to.othersSlice != null)
			{
				SliceBase emptySlice = from.CreateSlice();
				SliceBase realSlice = to.othersSlice;
				realSlice.CopyTo(emptySlice);
				from.othersSlice = emptySlice;
				InitializeSliceTransition(emptySlice, realSlice);
			}
		}

		/// <summary>
		/// Called for every starting slice created above; empty here, so by default new slices
		/// start identical to their targets.
		/// </summary>
		protected virtual void InitializeSliceTransition(SliceBase fromSlice, SliceBase toSlice)
		{

		}

		#region Event handlers

		/// <summary>
		/// Only one handler is kept; calling AddUpdateAdornmentsHandler again replaces the previous
		/// one.
		/// </summary>
		private PointBoolExecutionBlock _updateAdornments;
		public void AddUpdateAdornmentsHandler(PointBoolExecutionBlock action)
		{
			_updateAdornments = action;
		}

		private void UpdateAdornments(double x, double y, bool isTouch)
		{
			// Pointer events are dropped when no handler is registered.
			if (_updateAdornments != null)
			{
				_updateAdornments(x, y, isTouch);
			}
		}

		/// <summary>
		/// Single touch-up handler, replaced on each call to AddUpdateAdornmentsOnTouchUpHandler.
		/// </summary>
		private PointExecutionBlock _updateAdornmentsOnTouchUp;
		public void AddUpdateAdornmentsOnTouchUpHandler(PointExecutionBlock action)
		{
			_updateAdornmentsOnTouchUp = action;
		}

		private void UpdateAdornmentsOnTouchUp(double x, double y)
		{
			if (_updateAdornmentsOnTouchUp != null)
			{
				_updateAdornmentsOnTouchUp(x, y);
			}
		}

		protected override void AttachCanvas(ChartCanvasView canvas)
		{
			// The lambdas call the private wrappers, which read the handler fields when the event
			// fires, so handlers registered after attaching still receive events.
			canvas.AddPointerActionHandler((double x, double y, bool isTouch) =>
			{
				UpdateAdornments(x, y, isTouch);
			});
			canvas.AddTouchUpActionHandler((double x, double y) =>
			{
				UpdateAdornmentsOnTouchUp(x, y);
			});
			base.AttachCanvas(canvas);
		}
		#endregion

		#region Public Methods

		/// <summary>
		/// For a real index, that item becomes the fade-in item at full alpha, and everything else
		/// plus the fade-out item drops to the minimum alpha. For -1, only nonHighlightedAlpha
		/// returns to 255; the indices stay as they are.
		/// </summary>
		public void InvalidateAdornments(int dataIndex)
		{
			LegendSnapshotBase snapshot = (LegendSnapshotBase)_lastSnapshot;
			if (dataIndex != SNAPSHOT_DATA_INDEX_NONE)
			{
				snapshot.highlightFadeInDataIndex = dataIndex;
				snapshot.nonHighlightedAlpha = MinimumFadeAlphaResolved;
				snapshot.highlightFadeInAlpha = 255;
				snapshot.highlightFadeOutAlpha = MinimumFadeAlphaResolved;
			}
			else
			{
				snapshot.nonHighlightedAlpha = 255;
			}
		}

		public void SetupAdornmentAnimation(int newDataIndex)
		{
			LegendSnapshotBase snapshot = (LegendSnapshotBase)_lastSnapshot;
			// Nothing changes when the requested index is already the fade-in item.
			if (snapshot.highlightFadeInDataIndex != newDataIndex)
			{
				if (newDataIndex == SNAPSHOT_DATA_INDEX_NONE)
				{
					// Moving to no item clears the fade-out index and sets its alpha to 255; the
					// fade-in index is left unchanged.
					snapshot.highlightFadeOutDataIndex = SNAPSHOT_DATA_INDEX_NONE;
					snapshot.highlightFadeOutAlpha = 255;
				}
				else if (snapshot.highlightFadeOutDataIndex == newDataIndex)
				{
					// After an interactive move has occurred, the user may move back to the previous item.  We need to swap the elements and alphas,
					// so that it appears as a normal fade
					int temp = snapshot.highlightFadeOutAlpha;
					// Example: fade-in item 2 at 200 and fade-out item 5 at 80; moving to 5 gives
					// fade-out 2 at 200 and fade-in 5 at 80.
					snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
					snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

					snapshot.highlightFadeInAlpha = temp;
					snapshot.highlightFadeInDataIndex = newDataIndex;
				}
				else if (snapshot.highlightFadeInDataIndex == SNAPSHOT_DATA_INDEX_NONE)
				{
					// The highlightFadeIn had been cleared.  Carry the nonHighlightedAlpha value over 
					// when the new adornment starts to fade in.
					snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
					snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

					snapshot.highlightFadeInAlpha = snapshot.nonHighlightedAlpha;
					snapshot.highlightFadeInDataIndex = newDataIndex;
				}
				else
				{
					// When there is an interactive move, the current fadeIn becomes the fadeOut.
					snapshot.highlightFadeOutDataIndex = snapshot.highlightFadeInDataIndex;
					snapshot.highlightFadeOutAlpha = snapshot.highlightFadeInAlpha;

					// A newly entered item starts from the minimum alpha, while the item just left
					// keeps its current alpha as it fades out.
					snapshot.highlightFadeInAlpha = MinimumFadeAlphaResolved;
					snapshot.highlightFadeInDataIndex = newDataIndex;
				}
			}
		}

		/// <summary>
		/// With reset, both indices are cleared and all alphas return to their resting values.
		/// Without reset, only the fade-out item is cleared and its alpha is set to the minimum;
		/// the fade-in item keeps its state.
		/// </summary>
		public void EndHighlightAnimation(bool reset)
		{
			LegendSnapshotBase snapshot = (LegendSnapshotBase)_lastSnapshot;
			if (reset)
			{
				snapshot.highlightFadeInDataIndex = SNAPSHOT_DATA_INDEX_NONE;
				snapshot.highlightFadeOutDataIndex = SNAPSHOT_DATA_INDEX_NONE;
				snapshot.highlightFadeInAlpha = 255;
				snapshot.highlightFadeOutAlpha = MinimumFadeAlphaResolved;
				snapshot.nonHighlightedAlpha = 255;
			}
			else
			{
				snapshot.highlightFadeOutDataIndex = SNAPSHOT_DATA_INDEX_NONE;
				snapshot.highlightFadeOutAlpha = snapshot.highlightFadeOutAlpha = MinimumFadeAlphaResolved;
			}
		}

		public virtual NativePoint GetCenterOfSliceAtIndex(int index)
		{
			// Returns (-1, -1) unless a subclass overrides it.
			return new NativePoint(-1, -1);
		}

		protected int MinimumFadeAlphaResolved
		{
			// Uses the lower minimum alpha when UsingClickAdorners is true and the higher one
			// otherwise; both are read from the snapshot at call time.
			get
			{
				if (UsingClickAdorners)
				{
					return ADORNMENT_MIN_FADE_ALPHA_TOUCH;
				}
				else
				{
					return ADORNMENT_MIN_FADE_ALPHA_NON_TOUCH;
				}
			}
		}
		#endregion
	}
}
