/*
 * A funnel chart view that keeps its settings and data in the current snapshot (_lastSnapshot),
 * fills that snapshot from a bound list and draws it through three canvas layers. Layout of the
 * slices is done elsewhere; this class reads the laid-out slice geometry back for hit testing,
 * tooltips, slice centres and bounds. Transition setup lines up the old snapshot's visible slices
 * with the new one and collapses entering slices to zero width.
 */
namespace Infragistics
{
	/// <summary>
	/// Funnel ChartView
	/// </summary>
	public class FunnelChart : SliceChartBase
	{
		public FunnelChart(string contextId) : base(contextId) { }

		/// <summary>Position of the data values</summary>
		public FunnelChartLabelLocation LabelLocation
		{
			// Both properties read and write the snapshot directly, so a value set here is carried
			// by whichever snapshot is current.
			get { return ((FunnelChartSnapshot)_lastSnapshot).labelLocation; }
			set { ((FunnelChartSnapshot)_lastSnapshot).labelLocation = value; }
		}

		/// <summary>How to display the slices in funnel chart</summary>
		public FunnelChartDisplayMode DisplayMode
		{
			get { return ((FunnelChartSnapshot)_lastSnapshot).displayMode; }
			set { ((FunnelChartSnapshot)_lastSnapshot).displayMode = value; }
		}

		override public void Setup()
		{
			base.Setup();
			// Layers are added after the base setup in this order: funnel shapes, their labels,
			// then the legend.
			canvas.Layers.Add(new FunnelChartLayer());
			canvas.Layers.Add(new FunnelChartLabelLayer());
			canvas.Layers.Add(new SliceLegendLayer());
		}

		// ---------------------------------------------------------------------
		// SnapshotBase overrides
		// ---------------------------------------------------------------------

		override protected SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			return new FunnelChartSnapshot(ContextId, setDefaults);
		}

		// ---------------------------------------------------------------------
		// CPCanvasBase overrides
		// ---------------------------------------------------------------------

		override public void SetData(CPReadOnlyList data, string numberProperty, string labelProperty)
		{
			FunnelChartSnapshot snapshot = (FunnelChartSnapshot)_lastSnapshot;
			// Only the number and label properties are passed; every other series and option slot
			// is null, so a single value series comes back in value1.
			DataInfo info = NativeUtility.Utility().SetData(data, numberProperty, null, null, null, null, labelProperty, null, null, _lastSnapshot.treatNullValuesAsZeroes, null);
			snapshot.values = info.value1.values;
			snapshot.labels = info.labels;
			snapshot.longestLabel = info.longestLabel;
		}

		override public void ClearData()
		{
			base.ClearData();
			FunnelChartSnapshot snapshot = (FunnelChartSnapshot)_lastSnapshot;
			// The base clear runs first, then the funnel's horizontal centre is reset to 0.
			snapshot.centerX = 0;
		}

		// ---------------------------------------------------------------------
		// SliceChartBase overrides
		// ---------------------------------------------------------------------
		override public void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			base.InitializeSnapshotTransition(fromSnapshot, toSnapshot);
			FunnelChartSnapshot fromCast = (FunnelChartSnapshot)fromSnapshot;
			FunnelChartSnapshot toCast = (FunnelChartSnapshot)toSnapshot;
			// Copy over the visible slices.
			fromCast.visibleSlices = ArrayUtility.CopyIntArray(toCast.visibleSlices);
			fromCast.visibleSliceCount = toCast.visibleSliceCount;

			for (int i = 0; i < fromCast.visibleSlices.Length; i++)
			{
				FunnelChartSlice fromChartSlice = (FunnelChartSlice)fromCast.slices[fromCast.visibleSlices[i]];
				FunnelChartSlice toChartSlice = (FunnelChartSlice)toCast.slices[toCast.visibleSlices[i]];
				// Each old slice takes the visible position of the slice at the same place in the
				// new list.
				fromChartSlice.visibleIndex = toChartSlice.visibleIndex;
			}

			//Assign the others visibleIndex
			if(toCast.othersSlice != null)
				((FunnelChartSlice)fromCast.othersSlice).visibleIndex = ((FunnelChartSlice)toCast.othersSlice).visibleIndex;
			
		}
		override protected void InitializeSliceTransition(SliceBase fromSlice, SliceBase toSlice)
		{
			// Both widths start at zero, so a slice entering a transition grows out from nothing.
			base.InitializeSliceTransition(fromSlice, toSlice);
			((FunnelChartSlice)fromSlice).topWidth = 0;
			((FunnelChartSlice)fromSlice).bottomWidth = 0;
		}

		public override CPList GetItemsAtPoint(float x, float y)
		{
			FunnelChartSnapshot snapshot = (FunnelChartSnapshot)_lastSnapshot;
			CPList items = new CPList();

			
			// Every visible slice that contains the point adds one tooltip item, so the list can
			// be empty or hold several items.
			for (int i = 0; i < snapshot.visibleSliceCount; i++)
			{
				FunnelChartSlice slice = (FunnelChartSlice)snapshot.ResolveVisibleSliceAtIndex(i);
                
                if (slice.ContainsPoint(snapshot, x, y))
				{
					TooltipItem tooltipItem = new TooltipItem();
					tooltipItem.color = slice.fillColor;
					tooltipItem.index = slice.index;
					tooltipItem.value = slice.value;
					tooltipItem.valueLabel = slice.label;
					tooltipItem.valueFormatted = ChartsUtility.LabelForValue(slice.value,
																			 snapshot.valueFormatMKFormatting,
																			 snapshot.valueFormatNegativeMode,
																			 snapshot.valueFormatType,
																			 snapshot.valueFormatFractionDigits,
																			 snapshot.valueFormattingShowGroupingSeparator,
																			 snapshot.valueFormatCurrencySymbol,
																			 snapshot.valueFormatLocale);
					// The legend text is looked up by visible position i, not by the slice's own
					// index.
					tooltipItem.legendText = snapshot.GetLabelForLegend(0, i);
					tooltipItem.seriesKey = "";
					tooltipItem.seriesType = CombinedDataItemType.Funnel;
					tooltipItem.percentage = slice.percentageFormatted;
					items.Add(tooltipItem);
				}
			}
			
			return items;
		}

		public override NativePoint GetCenterOfSliceAtIndex(int index)
		{
			FunnelChartSnapshot snapshot = (FunnelChartSnapshot)_lastSnapshot;

			// Index -2 selects the others slice when one exists; otherwise -2 is searched like any
			// other index.
			if (index == -2 && snapshot.othersSlice != null)
			{
				var othersFunnelSlice = (FunnelChartSlice)snapshot.othersSlice;				
				// The centre uses the top width, e.g. xTopLeft 10, topWidth 80, yTop 20, height 40
				// gives (50, 40).
				return new NativePoint(othersFunnelSlice.xTopLeft + othersFunnelSlice.topWidth / 2.0f, othersFunnelSlice.yTop + othersFunnelSlice.height / 2.0f);
			}
			
			// Loop through slices and find the one that matches the index.
			for (int i = 0; i < snapshot.slices.Count; i++)
			{
				FunnelChartSlice funnelSlice = (FunnelChartSlice)snapshot.slices[i];
				// Do not want to loop through 'other' slice.
				if(index == funnelSlice.index)
				{
					return new NativePoint(funnelSlice.xTopLeft + funnelSlice.topWidth / 2.0f, funnelSlice.yTop + funnelSlice.height / 2.0f);
				}
				
			}

			// An index that matches no slice yields (0, 0), not an error.
			return new NativePoint(0, 0);
		}

		public NativeRect GetSliceBounds(int index)
		{
			FunnelChartSnapshot snapshot = (FunnelChartSnapshot)_lastSnapshot;

			if (index == -2 && snapshot.othersSlice != null)
			{
				var othersFunnelSlice = (FunnelChartSlice)snapshot.othersSlice;
				// The width is the slice's top width, so the rectangle does not follow a narrower
				// or wider bottom edge.
				return new NativeRect(othersFunnelSlice.xTopLeft, othersFunnelSlice.yTop, othersFunnelSlice.topWidth, othersFunnelSlice.height);
			}
			
			
			// Loop through slices and find the one that matches the index.
			for (int i = 0; i < snapshot.slices.Count; i++)
			{
				FunnelChartSlice funnelSlice = (FunnelChartSlice)snapshot.slices[i];
				// Do not want to loop through 'other' slice.
				if(index == funnelSlice.index)
				{
					return new NativeRect(funnelSlice.xTopLeft, funnelSlice.yTop, funnelSlice.topWidth, funnelSlice.height);
				}
				
			}
			
			// An unmatched index returns an empty rectangle at the origin.
			return new NativeRect(0, 0, 0, 0);
		}
	}
}
