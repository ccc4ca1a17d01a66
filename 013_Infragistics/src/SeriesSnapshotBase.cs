/*
 * Holds one frame of a series chart's state: the series and their data, axis styling and
 * value-format settings, labels, bucketed subset data and crosshair tooltip points. Invalidate
 * recomputes derived state in a fixed order. CalculateStructInfo settles the series count and the
 * stack100 flag first, subclass hooks then size and place items, and CalculateSubsetData folds
 * items into buckets when valueInterval exceeds 1. CalculateSplineData then builds curves from
 * those buckets or from raw items. CopyTo deep-copies a snapshot into another so the copy can be
 * changed freely, and Transition animates by overwriting the target snapshot's fields with blended
 * values. The lookup methods (ValueForItem, GetValueForInterval and the lower-stack helpers) read
 * the same data arrays and subset arrays that Invalidate fills.
 */
namespace Infragistics
{
    /// <summary>
    /// Base for series chart snapshots. Subclasses supply geometry by overriding the empty
    /// Calculate hooks and the position methods, while data-wide steps and value lookups live here.
    /// Every loop casts seriesList entries to SeriesObject, so the list must hold only that type.
    /// </summary>
    public class SeriesSnapshotBase : LegendSnapshotBase
    {
        /// <summary>
        /// Ordered series list. Transition pairs series with the target snapshot by their position
        /// in this list, not by key.
        /// </summary>
        public CPList seriesList;

        /// <summary>
        /// Maps a series key to its SeriesObject. CopyTo rebuilds it so keys point at the copied
        /// series, and when two series share a key the later one in seriesList wins.
        /// </summary>
        public CPDictionary seriesKeyLookup;

        public float majorAxisLineThickness;

        public float axisLineThickness;

        public int majorAxisLineColor;

        public int primaryAxisLineColor;

        public float markerRadius;

        /// <summary>
        /// When false, CalculateSubsetData builds no buckets even if valueInterval exceeds 1, so
        /// the subset arrays stay null. It defaults to true.
        /// </summary>
        public bool combineClusteredValues;

        /// <summary>
        /// Number of items folded into one subset bucket. CalculateStructInfo resets it to 1, a
        /// value above 1 (with combineClusteredValues set) turns on bucketing, and IsValid rejects
        /// zero or negative values.
        /// </summary>
        public int valueInterval;

        public float labelTextHeight;

        public float maxLabelWidth;

        public bool textMarkersVisible;

        public ChartAxisMode mode;

        public float innerAxisPadding;

        public float outerAxisPadding;

        /// <summary>
        /// Count of category items. Bucket counts, the stackTotals length and spline point counts
        /// all derive from it.
        /// </summary>
        public int itemCount;

        public int seriesCount;

        public float itemSize;

        public float itemSpacing;

        public float itemSizeSideBySide;

        public float itemSizeWithSpacing;

        public float itemSpacingSideBySide;

        /// <summary>
        /// CalculateAxisMinMax increments this once per qualifying series, and nothing in this
        /// class resets it, so it keeps growing with every call unless a caller zeroes it.
        /// </summary>
        public int sideBySideSeriesCount;

        public int endIndex;

        public int startIndex;

        public int labelInterval;

        public string longestLabel;

        /// <summary>
        /// Defaults to 0.1 and is blended by Transition.
        /// </summary>
        public float categorySpacingPercent;

        public int markerStrokeColor;

        public CPList labels;

        /// <summary>
        /// Holds one data-item index per subset bucket, which marks where that bucket's value sits.
        /// It is an empty array whenever no bucketing took place.
        /// </summary>
        public int[] subsetIndices;

        public bool useSecondaryAxisValueFormat;

        /// <summary>
        /// The primary and secondary format groups get identical defaults in the constructor. The
        /// locale fields get no default and stay null until they are set.
        /// </summary>
        public FormatSettingsNumberType primaryAxisValueFormatType;

        public int primaryAxisValueFormatFractionDigits;

        public FormatSettingsNegativeNumberMode primaryAxisValueFormatNegativeMode;

        public CPMKFormattingType primaryAxisValueFormatMKFormatting;

        public string primaryAxisValueFormatCurrencySymbol;

        public bool primaryAxisValueFormatShowGroupingSeparator;

        public string primaryAxisValueFormatLocale;

        public FormatSettingsNumberType secondaryAxisValueFormatType;

        public int secondaryAxisValueFormatFractionDigits;

        public FormatSettingsNegativeNumberMode secondaryAxisValueFormatNegativeMode;

        public CPMKFormattingType secondaryAxisValueFormatMKFormatting;

        public string secondaryAxisValueFormatCurrencySymbol;

        public bool secondaryAxisValueFormatShowGroupingSeparator;

        public string secondaryAxisValueFormatLocale;

        /// <summary>
        /// These scale bounds are blended by Transition together with the paddings, line
        /// thicknesses and colours.
        /// </summary>
        public float horizontalScaleMin;

        public float horizontalScaleMax;

        public float verticalScaleMin;

        public float verticalScaleMax;

        /// <summary>
        /// Scratch bounds written by CalculateAxisMinMax. Each call resets them, so after a call
        /// they describe only the series just passed in.
        /// </summary>
        protected double currentAxisMin;

        protected double currentAxisMax;

        /// <summary>
        /// The requested stack100 mode. actualStack100ModeEnabled holds the effective value, which
        /// CalculateStructInfo derives from it, and every calculation reads the effective flag.
        /// </summary>
        public bool stack100ModeEnabled;

        public bool actualStack100ModeEnabled;

        public bool hasNanData;

        /// <summary>
        /// Crosshair tooltip items keyed by series key. Transition moves the target's points
        /// between entries that match.
        /// </summary>
        public CPDictionary crosshairsPoints;

        /// <summary>
        /// Fills defaults only when setDefaults is true; otherwise every field keeps its CLR
        /// default of null, zero or false. Such a snapshot can still be a CopyTo target, because
        /// CopyTo allocates seriesList, seriesKeyLookup and crosshairsPoints itself. Sizes scale
        /// with the base density: density 2 gives markerRadius 6, axisLineThickness 2,
        /// outerAxisPadding 20 and innerAxisPadding 10. primaryAxisLineColor copies fontColor, so
        /// it relies on the base constructor setting fontColor first.
        /// </summary>
        public SeriesSnapshotBase(string contextId, bool setDefaults) : base(contextId, setDefaults) { if (setDefaults) { this.categorySpacingPercent = .1f; this.markerRadius = 6 * this.density / 2; this.axisLineThickness = 1 * this.density; this.outerAxisPadding = 10 * this.density; this.innerAxisPadding = 5 * this.density; this.majorAxisLineThickness = 1 * this.density; this.majorAxisLineColor = ColorUtility.CreateColor(255, 230, 230, 230); this.combineClusteredValues = true; this.seriesCount = 0; this.seriesList = new CPList(); this.seriesKeyLookup = new CPDictionary(); this.primaryAxisLineColor = this.fontColor; this.markerStrokeColor = ColorUtility.CreateColor(255, 255, 255, 255); this.useSecondaryAxisValueFormat = false; this.primaryAxisValueFormatFractionDigits = 2; this.primaryAxisValueFormatNegativeMode = FormatSettingsNegativeNumberMode.Sign; this.primaryAxisValueFormatType = FormatSettingsNumberType.Number; this.primaryAxisValueFormatMKFormatting = CPMKFormattingType.Abbreviated; this.primaryAxisValueFormatCurrencySymbol = "$"; this.primaryAxisValueFormatShowGroupingSeparator = true; this.secondaryAxisValueFormatFractionDigits = 2; this.secondaryAxisValueFormatNegativeMode = FormatSettingsNegativeNumberMode.Sign; this.secondaryAxisValueFormatType = FormatSettingsNumberType.Number; this.secondaryAxisValueFormatMKFormatting = CPMKFormattingType.Abbreviated; this.secondaryAxisValueFormatCurrencySymbol = "$"; this.secondaryAxisValueFormatShowGroupingSeparator = true; this.stack100ModeEnabled = false; this.actualStack100ModeEnabled = false; this.hasNanData = false; this.crosshairsPoints = new CPDictionary(); } }

        /// <summary>
        /// Deep-copies this snapshot into an existing one so the target can later be changed, for
        /// example by Transition, without touching this snapshot. Base fields go first, then
        /// scalars, then fresh series copies, then labels, subset indices and cloned crosshair
        /// items.
        /// </summary>
        public override void CopyTo(SnapshotBase snapshot)
        {
            base.CopyTo(snapshot);
            // Throws InvalidCastException when the target is not a SeriesSnapshotBase.
            SeriesSnapshotBase snapshotTyped = (SeriesSnapshotBase)snapshot;
            snapshotTyped.categorySpacingPercent = this.categorySpacingPercent;
            snapshotTyped.mode = this.mode;
            snapshotTyped.majorAxisLineThickness = this.majorAxisLineThickness;
            snapshotTyped.majorAxisLineColor = this.majorAxisLineColor;
            snapshotTyped.outerAxisPadding = this.outerAxisPadding;
            snapshotTyped.innerAxisPadding = this.innerAxisPadding;
            snapshotTyped.axisLineThickness = this.axisLineThickness;
            snapshotTyped.primaryAxisLineColor = this.primaryAxisLineColor;
            snapshotTyped.combineClusteredValues = this.combineClusteredValues;
            snapshotTyped.valueInterval = this.valueInterval;
            snapshotTyped.labelTextHeight = this.labelTextHeight;
            snapshotTyped.maxLabelWidth = this.maxLabelWidth;
            snapshotTyped.textMarkersVisible = this.textMarkersVisible;
            snapshotTyped.itemCount = this.itemCount;
            snapshotTyped.seriesCount = this.seriesCount;
            snapshotTyped.sideBySideSeriesCount = this.sideBySideSeriesCount;
            snapshotTyped.itemSize = this.itemSize;
            snapshotTyped.itemSpacing = this.itemSpacing;
            snapshotTyped.itemSizeSideBySide = this.itemSizeSideBySide;
            snapshotTyped.itemSizeWithSpacing = this.itemSizeWithSpacing;
            snapshotTyped.itemSpacingSideBySide = this.itemSpacingSideBySide;
            snapshotTyped.endIndex = this.endIndex;
            snapshotTyped.startIndex = this.startIndex;
            snapshotTyped.labelInterval = this.labelInterval;
            snapshotTyped.fontColor = this.fontColor;
            snapshotTyped.markerStrokeColor = this.markerStrokeColor;
            snapshotTyped.useSecondaryAxisValueFormat = this.useSecondaryAxisValueFormat;
            snapshotTyped.primaryAxisValueFormatType = this.primaryAxisValueFormatType;
            snapshotTyped.primaryAxisValueFormatFractionDigits = this.primaryAxisValueFormatFractionDigits;
            snapshotTyped.primaryAxisValueFormatNegativeMode = this.primaryAxisValueFormatNegativeMode;
            snapshotTyped.primaryAxisValueFormatMKFormatting = this.primaryAxisValueFormatMKFormatting;
            snapshotTyped.primaryAxisValueFormatCurrencySymbol = this.primaryAxisValueFormatCurrencySymbol;
            snapshotTyped.primaryAxisValueFormatShowGroupingSeparator = this.primaryAxisValueFormatShowGroupingSeparator;
            snapshotTyped.primaryAxisValueFormatLocale = this.primaryAxisValueFormatLocale;
            snapshotTyped.secondaryAxisValueFormatType = this.secondaryAxisValueFormatType;
            snapshotTyped.secondaryAxisValueFormatFractionDigits = this.secondaryAxisValueFormatFractionDigits;
            snapshotTyped.secondaryAxisValueFormatNegativeMode = this.secondaryAxisValueFormatNegativeMode;
            snapshotTyped.secondaryAxisValueFormatMKFormatting = this.secondaryAxisValueFormatMKFormatting;
            snapshotTyped.secondaryAxisValueFormatCurrencySymbol = this.secondaryAxisValueFormatCurrencySymbol;
            snapshotTyped.secondaryAxisValueFormatShowGroupingSeparator = this.secondaryAxisValueFormatShowGroupingSeparator;
            snapshotTyped.secondaryAxisValueFormatLocale = this.secondaryAxisValueFormatLocale;
            // The target gets new containers rather than cleared ones, so any series it held
            // before are dropped. Each series is copied into a new SeriesObject, so later edits to
            // the target's series leave the source alone.
            snapshotTyped.seriesList = new CPList();
            snapshotTyped.seriesKeyLookup = new CPDictionary();
            for (int i = 0; i < this.seriesList.Count; i++)
            {
                SeriesObject s = (SeriesObject)this.seriesList[i];
                SeriesObject sCopy = new SeriesObject();
                s.CopyTo(sCopy);
                snapshotTyped.seriesList.Add(sCopy);
                // The lookup is filled from the copies, so key lookups on the target resolve into
                // the target's own list.
                snapshotTyped.seriesKeyLookup[sCopy.key] = sCopy;
            }

            snapshotTyped.labels = ArrayUtility.CopyCPList(this.labels);
            snapshotTyped.subsetIndices = ArrayUtility.CopyIntArray(this.subsetIndices);
            snapshotTyped.longestLabel = this.longestLabel;
            snapshotTyped.markerRadius = this.markerRadius;
            snapshotTyped.horizontalScaleMin = this.horizontalScaleMin;
            snapshotTyped.horizontalScaleMax = this.horizontalScaleMax;
            snapshotTyped.verticalScaleMin = this.verticalScaleMin;
            snapshotTyped.verticalScaleMax = this.verticalScaleMax;
            snapshotTyped.stack100ModeEnabled = this.stack100ModeEnabled;
            snapshotTyped.actualStack100ModeEnabled = this.actualStack100ModeEnabled;
            snapshotTyped.hasNanData = this.hasNanData;
            // Reuses the target's crosshair dictionary when it has one, clearing stale keys so
            // that only this snapshot's entries remain.
            if (snapshotTyped.crosshairsPoints == null)
            {
                snapshotTyped.crosshairsPoints = new CPDictionary();
            }
            else
            {
                snapshotTyped.crosshairsPoints.Clear();
            }

            CPList keys = NativeDictionaryUtility.GetKeys(this.crosshairsPoints);
            for (int i = 0; i < keys.Count; i++)
            {
                string key = (string)keys[i];
                TooltipItem item = (TooltipItem)this.crosshairsPoints[key];
                // Each TooltipItem is cloned because Transition later overwrites the point of the
                // target's items. Shared items would move this snapshot's crosshairs as well.
                snapshotTyped.crosshairsPoints[key] = item.Clone();
            }
        }

        /// <summary>
        /// Animates toward newSnapshot by overwriting its fields in place with values between this
        /// snapshot (the start) and newSnapshot's current values (the end), with percent as the
        /// progress. The end values are read from the same fields that get overwritten, so calling
        /// this twice on one target blends from values that are already blended. Fields not handled
        /// here keep whatever the target held or base.Transition left.
        /// </summary>
        public override void Transition(SnapshotBase newSnapshot, double percent)
        {
            base.Transition(newSnapshot, percent);
            SeriesSnapshotBase snapshotTyped = (SeriesSnapshotBase)newSnapshot;
            int i;
            snapshotTyped.categorySpacingPercent = CPMathUtility.TransitionNativeNumber(this.categorySpacingPercent, snapshotTyped.categorySpacingPercent, percent);
            snapshotTyped.markerRadius = CPMathUtility.TransitionNativeNumber(this.markerRadius, snapshotTyped.markerRadius, percent);
            snapshotTyped.axisLineThickness = CPMathUtility.TransitionNativeNumber(this.axisLineThickness, snapshotTyped.axisLineThickness, percent);
            snapshotTyped.majorAxisLineThickness = CPMathUtility.TransitionNativeNumber(this.majorAxisLineThickness, snapshotTyped.majorAxisLineThickness, percent);
            snapshotTyped.majorAxisLineColor = ColorUtility.TransitionColor(this.majorAxisLineColor, snapshotTyped.majorAxisLineColor, percent);
            snapshotTyped.markerStrokeColor = ColorUtility.TransitionColor(this.markerStrokeColor, snapshotTyped.markerStrokeColor, percent);
            snapshotTyped.primaryAxisLineColor = ColorUtility.TransitionColor(this.primaryAxisLineColor, snapshotTyped.primaryAxisLineColor, percent);
            snapshotTyped.horizontalScaleMin = CPMathUtility.TransitionNativeNumber(this.horizontalScaleMin, snapshotTyped.horizontalScaleMin, percent);
            snapshotTyped.horizontalScaleMax = CPMathUtility.TransitionNativeNumber(this.horizontalScaleMax, snapshotTyped.horizontalScaleMax, percent);
            snapshotTyped.verticalScaleMin = CPMathUtility.TransitionNativeNumber(this.verticalScaleMin, snapshotTyped.verticalScaleMin, percent);
            snapshotTyped.verticalScaleMax = CPMathUtility.TransitionNativeNumber(this.verticalScaleMax, snapshotTyped.verticalScaleMax, percent);
            snapshotTyped.innerAxisPadding = CPMathUtility.TransitionNativeNumber(this.innerAxisPadding, snapshotTyped.innerAxisPadding, percent);
            snapshotTyped.outerAxisPadding = CPMathUtility.TransitionNativeNumber(this.outerAxisPadding, snapshotTyped.outerAxisPadding, percent);

            // Pairs series by position, so the target must hold at least as many series as this
            // snapshot. Each SeriesObject blends its own data.
            for (i = 0; i < this.seriesList.Count; i++)
            {
                SeriesObject series = (SeriesObject)this.seriesList[i];
                SeriesObject seriesTyped = (SeriesObject)snapshotTyped.seriesList[i];
                series.Transition(seriesTyped, percent);
                string key = series.key;
                // A crosshair point moves only when the paired series share a key and both
                // snapshots hold an entry for it. Otherwise the target's crosshair stays at its
                // end position.
                if (key == seriesTyped.key && snapshotTyped.crosshairsPoints.ContainsKey(key) && this.crosshairsPoints.ContainsKey(key))
                {
                    NativePoint start = ((TooltipItem)this.crosshairsPoints.Get(key)).point;
                    NativePoint end = ((TooltipItem)snapshotTyped.crosshairsPoints.Get(key)).point;
                    NativePoint newPoint = new NativePoint(CPMathUtility.TransitionNativeNumber(start.X, end.X, percent), CPMathUtility.TransitionNativeNumber(start.Y, end.Y, percent));
                    ((TooltipItem)snapshotTyped.crosshairsPoints[key]).point = newPoint;
                }
            }
        }

        /// <summary>
        /// Needs at least one series and a positive interval. seriesCount is refreshed only by
        /// CalculateStructInfo, so the result reflects the last Invalidate that had series.
        /// </summary>
        public override bool IsValid()
        {
            return this.seriesCount > 0 && this.valueInterval > 0;
        }

        /// <summary>
        /// Collapses items [start, end) of a financial series into bucket bucketIndex. Open comes
        /// from the first item and close from the last, high is the largest non-NaN high and low is
        /// the smallest non-NaN low. For example, highs {5, NaN, 7} with lows {2, 1, NaN} give high
        /// 7 and low 1. Only maxSubsetData is written, and subsetIndices gets the bucket's first
        /// item. end must exceed start, because close is read at end - 1.
        /// </summary>
        private void ProcessFinancialSubsetDataBucket(int start, int end, int bucketIndex, SeriesObject s)
        {
            // open value is the value of the open series at the start of the subset
            double openValue = ((double[])s.data[0])[start];
            // close value is the value of the close series at the end of the subset
            double closeValue = ((double[])s.data[3])[end - 1];
            // Start from the infinities so that the first high or low in the bucket always
            // replaces them. NaN values are skipped, and a bucket whose highs or lows are all NaN
            // gives NaN.
            double min = double.PositiveInfinity;
            double max = double.NegativeInfinity;
            double[] highValues = (double[])s.data[1];
            double[] lowValues = (double[])s.data[2];
            for (int i = start; i < end; i++)
            {
                double highValue = highValues[i];
                double lowValue = lowValues[i];
                max = double.IsNaN(highValue) ? max : System.Math.Max(max, highValue);
                min = double.IsNaN(lowValue) ? min : System.Math.Min(min, lowValue);
            }

            ((double[])s.maxSubsetData[0])[bucketIndex] = openValue;
            ((double[])s.maxSubsetData[1])[bucketIndex] = double.IsNegativeInfinity(max) ? double.NaN : max;
            ((double[])s.maxSubsetData[2])[bucketIndex] = double.IsPositiveInfinity(min) ? double.NaN : min;
            ((double[])s.maxSubsetData[3])[bucketIndex] = closeValue;
            this.subsetIndices[bucketIndex] = start;
        }

        /// <summary>
        /// First step of Invalidate. It refreshes seriesCount and decides
        /// actualStack100ModeEnabled, which the later steps read. It also resets valueInterval to
        /// 1, so bucketing happens only if a later step raises it before CalculateSubsetData runs.
        /// </summary>
        protected virtual void CalculateStructInfo()
        {
            // this may need to be recalculated in the present
            this.valueInterval = 1;

            this.seriesCount = this.seriesList.Count;

            // Starts from the requested flag and clears it when any series is not a stack series.
            // For example, one stack series plus one non-stack series runs in normal mode even
            // with stack100ModeEnabled set.
            this.actualStack100ModeEnabled = this.stack100ModeEnabled;

            if (this.actualStack100ModeEnabled)
            {
                // if there are still any types that don't support stack100 mode, set stack100 mode to false
                // if any series is not a stack series, we should not enable stack 100 mode
                for (int i = 0; i < this.seriesCount; i++)
                {
                    if (!((SeriesObject)this.seriesList[i]).IsStackSeries())
                    {
                        this.actualStack100ModeEnabled = false;
                    }
                }
            }
        }

        /// <summary>
        /// Layout hook for subclasses, run after the font and legend sizes in Invalidate. It is
        /// empty here.
        /// </summary>
        protected virtual void CalculateSizeInfo()
        {
        }

        /// <summary>
        /// Hook run after CalculateSizeInfo. It is empty here.
        /// </summary>
        protected virtual void CalculatePositionInfo()
        {
        }

        /// <summary>
        /// Hook run just before CalculateSubsetData, so an override can set itemCount and
        /// valueInterval before bucketing reads them. It is empty here.
        /// </summary>
        protected virtual void CalculateDataInfo()
        {
        }

        /// <summary>
        /// Computes the value bounds of one series into currentAxisMin and currentAxisMax. For
        /// stack series it also fills stackTotals with each item's sum of absolute values. Plain
        /// and stack series start from 0, so zero is always inside their range, while range and
        /// financial series start from the infinities so that only their data sets the bounds. It
        /// also counts side-by-side series into sideBySideSeriesCount.
        /// </summary>
        protected virtual void CalculateAxisMinMax(SeriesObject series)
        {
            bool isStack = series.IsStackSeries();
            bool isRange = series.IsRangeSeries();
            bool isFinancial = series.IsFinancialSeries();

            // any non-stack series is skipped when in Stack100 mode
            if (this.actualStack100ModeEnabled && !isStack)
            {
                return;
            }

            this.currentAxisMin = 0;
            this.currentAxisMax = 0;

            // ranges and financial series require a special search for true axis bounds

            if (isRange || isFinancial)
            {
                this.currentAxisMin = double.PositiveInfinity;
                this.currentAxisMax = System.Double.NegativeInfinity;
            }

            if (isStack)
            {
                // Holds one total per item, sized by itemCount. CalculateSplineData divides
                // control points by these totals in stack100 mode.
                series.stackTotals = new float[this.itemCount];
                for (int j = 0; j < this.itemCount; j++)
                {
                    double stackMin = 0;
                    double stackMax = 0;
                    double absoluteSum = 0;

                    for (int i = 0; i < series.stackKeys.Count; i++)
                    {
                        double[] seriesData = (double[])series.data[i];
                        // Items past a stack's data length count as 0, and NaN values are left out
                        // of all three sums.
                        double val = j < seriesData.Length ? seriesData[j] : 0;

                        if (!double.IsNaN(val))
                        {
                            absoluteSum += System.Math.Abs(val);
                            if (val < 0)
                            {
                                stackMin += val;
                            }
                            else
                            {
                                stackMax += val;
                            }
                        }
                    }

                    // Worked example: stacks {3, -1, 2} give stackMax 5, stackMin -1 and
                    // absoluteSum 6, and in stack100 mode the bounds become 5/6 and -1/6. Items
                    // whose values are all zero or NaN leave the bounds unchanged and store a
                    // total of 0.
                    if (absoluteSum != 0)
                    {
                        // if we're not dealing with a zero stack total, and we're dealing with
                        // 100% stack, now is the time to calculate the percentages.
                        if (this.actualStack100ModeEnabled)
                        {
                            stackMax = stackMax / absoluteSum;
                            stackMin = stackMin / absoluteSum;
                        }

                        this.currentAxisMin = System.Math.Min(this.currentAxisMin, stackMin);
                        this.currentAxisMax = System.Math.Max(this.currentAxisMax, stackMax);
                    }

                    series.stackTotals[j] = (float)absoluteSum;
                }
            }
            else if (isFinancial)
            {
                // Financial bounds take index 2 of minValues and index 1 of maxValues. These match
                // the low and high positions that ProcessFinancialSubsetDataBucket uses in data.
                this.currentAxisMin = System.Math.Min(this.currentAxisMin, series.minValues[2]);
                this.currentAxisMax = System.Math.Max(this.currentAxisMax, series.maxValues[1]);
            }
            else
            {
                // Every other series, including a range series that is neither stack nor
                // financial, uses the first entry of minValues and maxValues.
                this.currentAxisMin = System.Math.Min(this.currentAxisMin, series.minValues[0]);
                this.currentAxisMax = System.Math.Max(this.currentAxisMax, series.maxValues[0]);
            }

            if (series.IsSideBySideSeries())
            {
                // if the chart is in stack100 mode and this is a side by side series that is not a stack series, skip incrementing sideBySideSeriesCount
                if (!this.actualStack100ModeEnabled || (this.actualStack100ModeEnabled & isStack))
                {
                    // In stack100 mode a non-stack series has already returned early, so only
                    // stack series reach this point in that mode.
                    this.sideBySideSeriesCount++;
                }
            }
        }

        /// <summary>
        /// When valueInterval exceeds 1 and combineClusteredValues is set, splits the items into
        /// buckets of valueInterval and picks representative items per bucket. Their values go into
        /// every series' maxSubsetData and minSubsetData, and the chosen index goes into
        /// subsetIndices. The extreme trackers are shared by all series in a bucket, so the chosen
        /// indexes reflect the largest magnitudes across the whole series list. lastItemIndex is
        /// recomputed after each series, so the last series decides it.
        /// </summary>
        protected virtual void CalculateSubsetData()
        {
            // set subset data to null before calculation, because there may not be any now
            for (int i = 0; i < this.seriesCount; i++)
            {
                SeriesObject series = (SeriesObject)this.seriesList[i];

                // Cleared first so that consumers see null rather than stale buckets whenever this
                // run builds no buckets.
                series.maxSubsetData = null;
                series.minSubsetData = null;
            }

            this.subsetIndices = new int[0];

            // only perform the calculation once per subset
            // method: iterate through all series values for a particular subset and calculate the max and min of the series.
            // then take the max and min from all series and store those values for that subset
            if (this.valueInterval > 1 && this.combineClusteredValues)
            {
                // we move forward one datapoint per subset (e.g., dataPoint[0], then dataPoint[valueInterval])
                int subsetCount = this.itemCount / this.valueInterval;
                // Ceiling division: itemCount 10 with valueInterval 3 gives 3, then 4 because 9 <
                // 10. That makes the buckets [0,3), [3,6), [6,9) and [9,10).
                if (subsetCount * this.valueInterval < this.itemCount)
                {
                    subsetCount++;
                }

                // allocate memory for storing the max values
                for (int i = 0; i < this.seriesCount; i++)
                {
                    SeriesObject series = (SeriesObject)this.seriesList[i];
                    series.maxSubsetData = new CPList();
                    series.minSubsetData = new CPList();
                    // Allocates one min array and one max array per data array of the series, each
                    // with a slot per bucket.
                    int stackCount = series.data.Count;
                    for (int j = 0; j < stackCount; j++)
                    {
                        series.minSubsetData.Add(new double[subsetCount]);
                        series.maxSubsetData.Add(new double[subsetCount]);
                    }
                }

                this.subsetIndices = new int[subsetCount];

                // do the calculation
                for (int subset = 0; subset < subsetCount; subset++)
                {
                    int subsetStartIndex = subset * this.valueInterval;
                    // Clips the last bucket to itemCount, so in the example above bucket 3 covers
                    // only item 9.
                    int subsetEndIndex = System.Math.Min(subsetStartIndex + this.valueInterval, this.itemCount);

                    // Declared per bucket but outside the series loop, so these trackers and
                    // indexes build up across every series in the bucket.
                    double subsetSeriesMax = System.Double.NegativeInfinity;
                    double subsetSeriesMin = double.PositiveInfinity;

                    int maxInd = 0;
                    int minInd = 0;

                    int lastItemIndex = 0;

                    // search through each series in subset, processing one item of each series at a time
                    for (int i = 0; i < this.seriesCount; i++)
                    {
                        SeriesObject series = (SeriesObject)this.seriesList[i];
                        int stackCount = series.data.Count;
                        bool isStack = series.IsStackSeries();
                        bool isRange = series.IsRangeSeries();

                        bool isFinancial = series.IsFinancialSeries();

                        if (isFinancial)
                        {
                            // the only way to combine financial values in a money bar is to make it look like there is only one value
                            this.ProcessFinancialSubsetDataBucket(subsetStartIndex, subsetEndIndex, subset, series);
                            // financials don't sum or factor in
                            // use start index for label positioning
                            lastItemIndex = subsetStartIndex;
                        }
                        else
                        {
                            for (int j = subsetStartIndex; j < subsetEndIndex; j++)
                            {
                                // For each item, positive and negative stack values are summed
                                // separately, and NaN counts as 0. rangeDiff takes the first
                                // nonzero value, then the difference from it. A range with low 2
                                // and high 5 gives 3, and a low of 0 gives the high itself.
                                double sum = 0;
                                double negSum = 0;

                                double rangeDiff = 0;

                                double temp = 0;

                                for (int k = 0; k < stackCount; k++)
                                {
                                    temp = ((double[])series.data[k])[j];

                                    if (double.IsNaN(temp))
                                    {
                                        temp = 0;
                                    }

                                    if (temp < 0)
                                    {
                                        negSum += temp;
                                    }
                                    else
                                    {
                                        sum += temp;
                                    }

                                    if (rangeDiff == 0)
                                    {
                                        rangeDiff = temp;
                                    }
                                    else
                                    {
                                        rangeDiff = temp - rangeDiff;
                                    }
                                }

                                // Stack series test the positive sum against the max and the
                                // negative sum against the min. Range series test rangeDiff, and
                                // other series test temp, which holds the item's value from the
                                // last data array.
                                if (isStack)
                                {
                                    if (negSum < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = negSum;
                                        minInd = j;
                                    }

                                    if (sum > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = sum;
                                        maxInd = j;
                                    }
                                }
                                else if (isRange)
                                {
                                    if (rangeDiff < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = rangeDiff;
                                        minInd = j;
                                    }

                                    if (rangeDiff > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = rangeDiff;
                                        maxInd = j;
                                    }
                                }
                                else
                                {
                                    if (temp < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = temp;
                                        minInd = j;
                                    }

                                    if (temp > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = temp;
                                        maxInd = j;
                                    }
                                }
                            }

                            // swap max and min if necessary
                            if (subsetSeriesMin > subsetSeriesMax)
                            {
                                double tempd = subsetSeriesMin;
                                subsetSeriesMin = subsetSeriesMax;
                                subsetSeriesMax = tempd;
                            }

                            // if the series is all negative, then we really want the minimum value for the subset
                            if (System.Math.Abs(subsetSeriesMin) > subsetSeriesMax)
                            {
                                lastItemIndex = minInd;
                            }
                            else
                            {
                                lastItemIndex = maxInd;
                            }
                        }
                    }

                    // Now that we know which values to use for max and min, find them in memory
                    // and store the values in the subset bucket

                    // do the calculation
                    for (int i = 0; i < this.seriesCount; i++)
                    {
                        SeriesObject series = (SeriesObject)this.seriesList[i];
                        int stackCount = series.data.Count;

                        // Financial series were already filled by
                        // ProcessFinancialSubsetDataBucket. Every other stack stores its raw
                        // values at lastItemIndex as the max and at minInd as the min, so a NaN
                        // treated as 0 during the search comes through unchanged.
                        if (!series.IsFinancialSeries())
                        {
                            for (int j = 0; j < stackCount; j++)
                            {
                                double[] seriesData = (double[])series.data[j];
                                double[] subsetMinValues = (double[])series.minSubsetData[j];
                                double[] subsetMaxValues = (double[])series.maxSubsetData[j];
                                subsetMaxValues[subset] = seriesData[lastItemIndex];
                                subsetMinValues[subset] = seriesData[minInd];
                            }
                        }
                    }

                    // This overwrites the bucket start that a financial series may have written
                    // earlier in the pass; when the last series is financial, lastItemIndex equals
                    // that start anyway.
                    this.subsetIndices[subset] = lastItemIndex;
                }
            }
        }

        /// <summary>
        /// Per-series form of the bucketing: each series gets its own min and max search per
        /// bucket. Stack and range series store their values at their own max and min items, while
        /// plain series store the bucket's max and min values directly in every data array.
        /// subsetIndices takes the max item of each non-financial series or the bucket start for a
        /// financial one, so the last series in the list decides it.
        /// </summary>
        protected virtual void CalculateSubsetDataOld()
        {
            // set subset data to null before calculation, because there may not be any now
            for (int i = 0; i < this.seriesCount; i++)
            {
                SeriesObject series = (SeriesObject)this.seriesList[i];
                series.maxSubsetData = null;
                series.minSubsetData = null;
            }

            this.subsetIndices = new int[0];

            // only perform the calculation once per subset
            if (this.valueInterval > 1 && this.combineClusteredValues)
            {
                // we move forward one datapoint per subset (e.g., dataPoint[0], then dataPoint[valueInterval])
                int subsetCount = (int)System.Math.Ceiling((float)this.itemCount / (float)this.valueInterval);
                int count = this.itemCount;
                for (int i = 0; i < this.seriesCount; i++)
                {
                    SeriesObject series = (SeriesObject)this.seriesList[i];
                    int stackCount = series.data.Count;
                    bool isStack = series.IsStackSeries();
                    bool isRange = series.IsRangeSeries();

                    bool isFinancial = series.IsFinancialSeries();

                    // allocate memory for storing the max values
                    series.minSubsetData = new CPList();
                    series.maxSubsetData = new CPList();

                    // subsetCount lives outside the series loop, so an increment made here carries
                    // over to every later series.
                    if (subsetCount * this.valueInterval < count)
                    {
                        subsetCount++;
                    }

                    for (int j = 0; j < stackCount; j++)
                    {
                        series.minSubsetData.Add(new double[subsetCount]);
                        series.maxSubsetData.Add(new double[subsetCount]);
                    }

                    // Allocated once, on the first series, and shared by all of them.
                    if (this.subsetIndices.Length == 0)
                    {
                        // initialize array
                        this.subsetIndices = new int[subsetCount];
                    }

                    // do the calculation
                    for (int subset = 0; subset < subsetCount; subset++)
                    {
                        int subsetStartIndex = subset * this.valueInterval;
                        int subsetEndIndex = subsetStartIndex + this.valueInterval;
                        // Clips the final bucket at the item count.
                        subsetEndIndex = subsetEndIndex < count ? subsetEndIndex : count;

                        if (isFinancial)
                        {
                            ProcessFinancialSubsetDataBucket(subsetStartIndex, subsetEndIndex, subset, series);
                        }
                        else
                        {
                            double subsetSeriesMin = double.PositiveInfinity;
                            double subsetSeriesMax = System.Double.NegativeInfinity;

                            int maxInd = 0;
                            int minInd = 0;

                            for (int j = subsetStartIndex; j < subsetEndIndex; j++)
                            {
                                double sum = 0;
                                double negSum = 0;

                                double rangeDiff = 0;

                                double tempd = 0;

                                for (int k = 0; k < stackCount; k++)
                                {
                                    tempd = ((double[])series.data[k])[j];

                                    if (double.IsNaN(tempd))
                                    {
                                        tempd = 0;
                                    }

                                    if (tempd < 0)
                                    {
                                        negSum += tempd;
                                    }
                                    else
                                    {
                                        sum += tempd;
                                    }

                                    if (rangeDiff == 0)
                                    {
                                        rangeDiff = tempd;
                                    }
                                    else
                                    {
                                        rangeDiff = tempd - rangeDiff;
                                    }
                                }

                                if (isStack)
                                {
                                    if (negSum < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = negSum;
                                        minInd = j;
                                    }

                                    if (sum > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = sum;
                                        maxInd = j;
                                    }
                                }
                                else if (isRange)
                                {
                                    if (rangeDiff < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = rangeDiff;
                                        minInd = j;
                                    }

                                    if (rangeDiff > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = rangeDiff;
                                        maxInd = j;
                                    }
                                }
                                else
                                {
                                    if (tempd < subsetSeriesMin)
                                    {
                                        subsetSeriesMin = tempd;
                                        minInd = j;
                                    }

                                    if (tempd > subsetSeriesMax)
                                    {
                                        subsetSeriesMax = tempd;
                                        maxInd = j;
                                    }
                                }
                            }


                            // swap max and min if necessary
                            if (subsetSeriesMin > subsetSeriesMax)
                            {
                                double tempd = subsetSeriesMin;
                                subsetSeriesMin = subsetSeriesMax;
                                subsetSeriesMax = tempd;
                            }

                            // now loop through and set the vlaue
                            for (int j = 0; j < stackCount; j++)
                            {
                                double[] seriesData = (double[])series.data[j];
                                double[] subsetMinValues = (double[])series.minSubsetData[j];
                                double[] subsetMaxValues = (double[])series.maxSubsetData[j];

                                // Stack and range series keep each data array's own value at the
                                // chosen items, so stacks stay consistent with each other. Plain
                                // series get the bucket extremes written to every array.
                                if (isStack || isRange)
                                {
                                    subsetMaxValues[subset] = seriesData[maxInd];
                                    subsetMinValues[subset] = seriesData[minInd];
                                }
                                else
                                {
                                    subsetMaxValues[subset] = subsetSeriesMax;
                                    subsetMinValues[subset] = subsetSeriesMin;
                                }
                            }

                            this.subsetIndices[subset] = maxInd;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds spline control points and tangents for each Spline or SplineArea series, one set
        /// per stack, plus a second set for the bucket-minimum band when valueInterval exceeds 1. Y
        /// values include the same-sign stacks beneath them through GetLowerStackValue, so stacked
        /// splines sit on top of lower ones. It reads the subset arrays, so it must run after
        /// CalculateSubsetData. In stack100 mode it also reads stackTotals.
        /// </summary>
        protected virtual void CalculateSplineData()
        {
            // no spline data for fewer than two points
            if (this.itemCount < 2)
            {
                return;
            }

            // calculate control points for all series that has "Spline" or "SplineArea" format.
            for (int seriesInd = 0; seriesInd < this.seriesCount; seriesInd++)
            {
                SeriesObject series = (SeriesObject)this.seriesList[seriesInd];
                if (series.type == CombinedDataItemType.Spline ||
                    series.type == CombinedDataItemType.SplineArea)
                {
                    int numStackSeries = series.stackKeys.Count;
                    series.splineXControlPoints = new CPList();
                    series.splineYControlPoints = new CPList();
                    series.splineMinYControlPoints = new CPList();
                    series.splineTangents = new CPList();
                    series.splineMinYTangents = new CPList();
                    series.splineMaxTangentValue = float.MinValue;
                    series.splineMinTangentValue = float.MaxValue;

                    for (int stackInd = 0; stackInd < numStackSeries; stackInd++)
                    {
                        int numItems = 0;
                        int index = 0;
                        int numMinPoints = 0;
                        int numPoints = this.itemCount;
                        // With buckets, the points come from the bucket max arrays (minMaxType 1)
                        // and the band's lower edge from the bucket min arrays. Without buckets,
                        // raw items are read (minMaxType 0) and the min band stays empty.
                        if (this.valueInterval > 1)
                        {
                            numPoints = ((double[])series.maxSubsetData[stackInd]).Length;
                            index = 1;
                            numMinPoints = numPoints;
                        }

                        numItems = numPoints;
                        // A polar chart gets one extra point that reuses item 0 to close the
                        // curve; for example, 5 items give 6 points.
                        if (IsPolar())
                        {
                            numItems++;
                            numMinPoints = numMinPoints > 0 ? numMinPoints + 1 : 0;
                        }
                        
                        double[] xVals = new double[numItems];
                        double[] yVals = new double[numItems];
                        double[] minYVals = new double[numMinPoints];
                        // first and minFirst track the most recent non-NaN value. The loop below
                        // seeds them with the earliest one, so leading NaN items borrow it.
                        double first = 0;
                        double minFirst = 0;

                        // Find last non-null value that can be used to start the subsequent spline segment.
                        for (int itemInd = 0; itemInd < numItems; itemInd++)
                        {
                            // realInd maps the polar wrap point back to item 0.
                            int realInd = itemInd < numPoints ? itemInd : 0;
                            double val = this.GetValueForInterval(realInd, seriesInd, stackInd, index) + this.GetLowerStackValue(realInd, seriesInd, stackInd, index, true);
                            if (!double.IsNaN(val))
                            {
                                first = val;
                                if (this.valueInterval > 1)
                                {
                                    // With buckets, the earliest non-NaN point also seeds minFirst
                                    // with its bucket minimum. It falls back to the main value
                                    // when that minimum is NaN.
                                    double maxVal = this.GetValueForInterval(realInd, seriesInd, stackInd, -1) + this.GetLowerStackValue(realInd, seriesInd, stackInd, -1, true);
                                    minFirst = double.IsNaN(maxVal) ? val : maxVal;
                                }
                                break;
                            }
                        }
                        for (int itemInd = 0; itemInd < numItems; itemInd++)
                        {
                            int realInd = itemInd < numPoints ? itemInd : 0;
                            xVals[itemInd] = (double)itemInd;
                            double val = this.GetValueForInterval(realInd, seriesInd, stackInd, index) + this.GetLowerStackValue(realInd, seriesInd, stackInd, index, true);
                            if (double.IsNaN(val))
                            {
                                // Skip null values and use their interpolant values for the spline calculations.
                                // These calculations will be skipped in the spline rendering process.
                                val = first;
                            }
                            else
                            {
                                // Track the last non-null value to be used for future placeholders.
                                first = val;
                            }
                            // For values {NaN, 4, NaN, 6}, the seed is 4 and yVals become {4, 4,
                            // 4, 6}, while xVals are simply 0, 1, 2, 3.
                            yVals[itemInd] = val;

                            if (this.valueInterval > 1)
                            {
                                // Here maxVal reads the bucket minimum (minMaxType -1) plus the
                                // lower stacks, with NaN replaced by the last non-NaN minimum.
                                double maxVal = this.GetValueForInterval(realInd, seriesInd, stackInd, -1) + this.GetLowerStackValue(realInd, seriesInd, stackInd, -1, true);
                                if (double.IsNaN(maxVal))
                                {
                                    maxVal = minFirst;
                                }
                                else
                                {
                                    minFirst = maxVal;
                                }
                                minYVals[itemInd] = maxVal;
                            }
                        }
                        // X and Y control points are computed separately from the filled arrays.
                        // The curve's tangents come from yVals and its Y control points.
                        double[] controlPointsX = ChartsUtility.CalculateSplineControlPoints(xVals);
                        double[] controlPointsY = ChartsUtility.CalculateSplineControlPoints(yVals);
                        double[] controlPointsMinY = new double[0];
                        double[] tangents = ChartsUtility.CalculateSplineTangents(yVals, controlPointsY);
                        double[] minTangents = new double[0];
                        // The lists store array references, so the in-place stack100 scaling below
                        // changes what these lists hold.
                        series.splineXControlPoints.Add(controlPointsX);
                        series.splineYControlPoints.Add(controlPointsY);
                        series.splineTangents.Add(tangents);

                        // Repeat the calculation for interval spline bands if they need to be rendered.
                        if (this.valueInterval > 1)
                        {
                            controlPointsMinY = ChartsUtility.CalculateSplineControlPoints(minYVals);
                            // Min band tangents use minYVals as their base with minYVals control
                            // points.
                            minTangents = ChartsUtility.CalculateSplineTangents(minYVals, controlPointsMinY);
                            series.splineMinYControlPoints.Add(controlPointsMinY);
                            series.splineMinYTangents.Add(minTangents);
                        }
                        else
                        {
                            // Empty placeholders keep the min lists aligned with stackInd.
                            series.splineMinYControlPoints.Add(new double[0]);
                            series.splineMinYTangents.Add(new double[0]);
                        }

                        // To correctly render in-band segments along the 100% radial scale,
                        // find the normal distance distance due to floating point imprecision
                        // between them and the control points.
                        if (this.actualStack100ModeEnabled)
                        {
                            // Transform control points to appropriate values along the 100% scale.
                            // Last control point is not used.
                            for (int controlIndex = 0; controlIndex < numItems - 1; controlIndex++)
                            {
                                // Each segment owns two entries in the control-point and tangent
                                // arrays, at 2i and 2i+1, and both are divided by that item's
                                // stackTotals value. A zero total gives Infinity or NaN through
                                // floating-point division, and the tangent scan below skips NaN.
                                controlPointsY[controlIndex * 2] = controlPointsY[controlIndex * 2] / series.stackTotals[controlIndex];
                                controlPointsY[(controlIndex * 2) + 1] = controlPointsY[(controlIndex * 2) + 1] / series.stackTotals[controlIndex];
                                tangents[controlIndex * 2] = tangents[controlIndex * 2] / series.stackTotals[controlIndex];
                                tangents[(controlIndex * 2) + 1] = tangents[(controlIndex * 2) + 1] / series.stackTotals[controlIndex];
                                if (this.valueInterval > 1)
                                {
                                    controlPointsMinY[controlIndex * 2] = controlPointsMinY[controlIndex * 2] / series.stackTotals[controlIndex];
                                    controlPointsMinY[(controlIndex * 2) + 1] = controlPointsMinY[(controlIndex * 2) + 1] / series.stackTotals[controlIndex];
                                    minTangents[controlIndex * 2] = minTangents[controlIndex * 2] / series.stackTotals[controlIndex];
                                    minTangents[(controlIndex * 2) + 1] = minTangents[(controlIndex * 2) + 1] / series.stackTotals[controlIndex];
                                }
                            }
                        }
                    }

                    // Loop through all spline tangent values to determine the range,
                    // which is used to segment the gradients used to color the spline bands.
                    int numTangents = ((double[])series.splineTangents[0]).Length;
                    // Scans every stack's tangents at each position to find the range the band
                    // gradients are split over. float.MinValue and float.MaxValue seed the max and
                    // the min, and min-band tangents only lower the minimum. numTangents comes
                    // from the first stack, so the series needs at least one stack and every stack
                    // needs that many tangents.
                    for (int tangentPointInd = 0; tangentPointInd < numTangents; tangentPointInd++)
                    {
                        for (int seriesTangentInd = 0; seriesTangentInd < numStackSeries; seriesTangentInd++)
                        {
                            float tangentVal = (float)((double[])series.splineTangents[seriesTangentInd])[tangentPointInd];
                            if (!double.IsNaN((double)tangentVal))
                            {
                                series.splineMaxTangentValue = System.Math.Max(series.splineMaxTangentValue, tangentVal);
                                series.splineMinTangentValue = System.Math.Min(series.splineMinTangentValue, tangentVal);
                            }
                            if (this.valueInterval > 1)
                            {
                                float minTangentVal = (float)((double[])series.splineMinYTangents[seriesTangentInd])[tangentPointInd];
                                if (!double.IsNaN((double)minTangentVal))
                                {
                                    series.splineMinTangentValue = System.Math.Min(series.splineMinTangentValue, minTangentVal);
                                }
                            }
                        }
                    }               
                }
            }
        }

        /// <summary>
        /// Returns 0, so by default no trendline points are produced; subclasses can override it
        /// together with CalculateTrendlineData.
        /// </summary>
        public virtual int CalculateNumberOfTrendlinePoints(int trendlineIndex)
        {
            return 0;
        }

        /// <summary>
        /// Does nothing by default, leaving trendPointsX and trendPointsY untouched.
        /// </summary>
        public virtual void CalculateTrendlineData(int trendlineIndex, float[] trendPointsX, float[] trendPointsY)
        {
        }

        /// <summary>
        /// Last step of Invalidate. It is empty here.
        /// </summary>
        protected virtual void FinishCalculations()
        {
        }

        /// <summary>
        /// Recomputes all derived state in a fixed order: structure, fonts, legend size, the
        /// subclass size, position and data hooks, subset buckets, splines, then the finishing
        /// hook. The order matters because later steps read what earlier ones set, such as
        /// seriesCount and the stack100 flag from CalculateStructInfo and the subset arrays that
        /// CalculateSplineData reads. With no series nothing is recomputed and the previous values
        /// stay.
        /// </summary>
        public override void Invalidate()
        {
            if (this.seriesList.Count == 0)
            {
                return;
            }

            this.CalculateStructInfo();
            this.CalculateFontInfo();
            this.CalculateLegendSizeInfo();
            this.CalculateSizeInfo();
            this.CalculatePositionInfo();
            this.CalculateDataInfo();
            this.CalculateSubsetData();
            this.CalculateSplineData();
            this.FinishCalculations();
        }

        /// <summary>
        /// Returning true makes CalculateSplineData append a wrap-around point.
        /// </summary>
        public virtual bool IsPolar()
        {
            return false;
        }

        /// <summary>
        /// Tolerates a null list, unlike the other accessors, which index seriesList directly.
        /// </summary>
        public override int GetSeriesCount()
        {
            if (this.seriesList == null)
            {
                return 0;
            }
            return this.seriesList.Count;
        }

        /// <summary>
        /// Looks up a raw item by data index, not bucket index. stackIndex selects the data array
        /// within the series.
        /// </summary>
        public double ValueForItem(int index, int seriesIndex, int stackIndex)
        {
            return ((double[])((SeriesObject)this.seriesList[seriesIndex]).data[stackIndex])[index];
        }

        public double ValueForItem(int index, int series)
        {
            return this.ValueForItem(index, series, 0);
        }

        /// <summary>
        /// An index past the end of labels gives an empty string instead of throwing.
        /// </summary>
        public string LabelForItem(int index)
        {
            if (index < this.labels.Count)
            {
                return (string)this.labels[index];
            }
            else
            {
                return "";
            }
        }

        public double MinValueForInterval(int index, int series)
        {
            return this.MinValueForInterval(index, series, 0);
        }

        /// <summary>
        /// Looks up by bucket index into minSubsetData, which stays null when no buckets were
        /// built. For financial series these arrays stay zero-filled, because only the max arrays
        /// are written.
        /// </summary>
        public double MinValueForInterval(int index, int series, int stackIndex)
        {
            return ((double[])((SeriesObject)this.seriesList[series]).minSubsetData[stackIndex])[index];
        }

        public double MaxValueForInterval(int index, int series)
        {
            return this.MaxValueForInterval(index, series, 0);
        }

        /// <summary>
        /// Looks up by bucket index into maxSubsetData. For financial series the four arrays hold
        /// the bucket's open, high, low and close.
        /// </summary>
        public double MaxValueForInterval(int index, int series, int stackIndex)
        {
            return ((double[])((SeriesObject)this.seriesList[series]).maxSubsetData[stackIndex])[index];
        }

        /// <summary>
        /// Single entry point for the values layout uses. minMaxType 0 reads the raw item at the
        /// start of bucket index: index 2 with valueInterval 3 reads item 6, and with interval 1 it
        /// is the item itself. 1 reads the bucket max, and any other value, such as -1, reads the
        /// bucket min.
        /// </summary>
        public double GetValueForInterval(int index, int seriesIndex, int stackIndex, int minMaxType)
        {
            if (minMaxType == 0)
            {
                return this.ValueForItem(index * this.valueInterval, seriesIndex, stackIndex);
            }
            else if (minMaxType == 1)
            {
                return this.MaxValueForInterval(index, seriesIndex, stackIndex);
            }
            else
            {
                return this.MinValueForInterval(index, seriesIndex, stackIndex);
            }
        }

        /// <summary>
        /// Finds the nearest stack below stackIndex whose value has the same sign, counting 0 as
        /// non-negative; for stacks {2, -1, 3} at stackIndex 2 it returns 0. It returns -1 for the
        /// first stack, when nothing matches, or when the series does not have several stack keys
        /// with exactly one data array per key. A NaN value never matches, since both comparisons
        /// fail for it.
        /// </summary>
        public int GetLowerStackIndex(int index, int seriesIndex, int stackIndex, int minMaxType)
        {
            if (stackIndex == 0)
            {
                return -1;
            }
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            bool isNeg = this.GetValueForInterval(index, seriesIndex, stackIndex, minMaxType) < 0;
            if ((series.stackKeys.Count > 1 &&
                series.stackKeys.Count == series.data.Count))
            {
                for (int i = stackIndex - 1; i >= 0; i--)
                {
                    double val = this.GetValueForInterval(index, seriesIndex, i, minMaxType);
                    if (val < 0 && isNeg || val >= 0 && !isNeg)
                    {
                        return i;
                    }
                }
            }
            return -1;
        }

        /// <summary>
        /// Adds up the same-sign values of every stack below stackIndex, or returns only the
        /// nearest one when includeAllStacks is false; non-stack series give 0. For stacks {2, -1,
        /// 3}, stackIndex 2 gives 2, and stackIndex 1 gives 0 because no lower stack is negative. A
        /// NaN current value counts as non-negative, NaN lower values are skipped, and the result
        /// is narrowed to float.
        /// </summary>
        public float GetLowerStackValue(int index, int seriesIndex, int stackIndex, int minMaxType, bool includeAllStacks)
        {
            if (stackIndex == 0)
            {
                return 0;
            }
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            float total = 0;
            bool isNeg = this.GetValueForInterval(index, seriesIndex, stackIndex, minMaxType) < 0;
            if (series.IsStackSeries())
            {
                for (int i = stackIndex - 1; i >= 0; i--)
                {
                    float val = (float)this.GetValueForInterval(index, seriesIndex, i, minMaxType);
                    if (val < 0 && isNeg || val >= 0 && !isNeg)
                    {
                        if (!includeAllStacks) { return val; }
                        total += val;
                    }
                }
            }
            return total;
        }

        /// <summary>
        /// Sums the same-sign stacks below stackIndex, scanning upward from stack 0; for {2, -1, 3}
        /// at stackIndex 2 it gives 2. A series with one stack key and two data arrays returns this
        /// stack's own value instead, and any other layout returns 0.
        /// </summary>
        public double GetLowerBoundValue(int index, int seriesIndex, int stackIndex, int minMaxType)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            double val = this.GetValueForInterval(index, seriesIndex, stackIndex, minMaxType);
            bool isNeg = val < 0;

            double total = 0;
            if ((series.stackKeys.Count > 1 &&
                series.stackKeys.Count == series.data.Count))
            {
                for (int i = 0; i < stackIndex; i++)
                {
                    double v = this.GetValueForInterval(index, seriesIndex, i, minMaxType);
                    if (v < 0 && isNeg || v >= 0 && !isNeg)
                    {
                        total += v;
                    }
                }
            }
            else if (series.stackKeys.Count == 1 &&
                series.data.Count == 2)
            {
                total = val;
            }
            return total;
        }

        /// <summary>
        /// valueIndex is a position in the series' trendlineData.
        /// </summary>
        public double TrendValueForItem(int valueIndex, int seriesIndex)
        {
            return ((SeriesObject)this.seriesList[seriesIndex]).trendlineData[valueIndex];
        }

        /// <summary>
        /// The four polynomial fits share one evaluator, and the other fitted types each have their
        /// own. WeightedMovingAverage and any unlisted type return NaN.
        /// </summary>
        public double TrendlineEvaluate(TrendlineType type, double[] coefficients, double x)
        {
            switch (type)
            {
                case TrendlineType.LinearFit:
                case TrendlineType.QuadraticFit:
                case TrendlineType.CubicFit:
                case TrendlineType.QuarticFit:
                    return TrendCalculators.PolynomialEvaluate(coefficients, x);
                case TrendlineType.ExponentialFit:
                    return TrendCalculators.ExponentialEvaluate(coefficients, x);
                case TrendlineType.LogarithmicFit:
                    return TrendCalculators.LogarithmicEvaluate(coefficients, x);
                case TrendlineType.PowerLawFit:
                    return TrendCalculators.PowerLawEvaluate(coefficients, x);
                case TrendlineType.WeightedMovingAverage:
                default:
                    return float.NaN;
            }
        }

        /// <summary>
        /// Maps an item index to its bucket index by truncating division: index 7 with
        /// valueInterval 3 gives 2, and with interval 1 the index is unchanged.
        /// </summary>
        public virtual int AdjustIndexForInterval(int index)
        {
            // includes content of function toDataIndex
            return index = (int)((double)index / this.valueInterval);
        }

        /// <summary>
        /// Lays out a raw item, which is minMaxType 0.
        /// </summary>
        public virtual void CalculateValueBounds(ItemLayoutInfo info, int index, int seriesIndex, int stackIndex, int sideBySideIndex, SeriesObject series)
        { this.CalculateValueBoundsHelper(info, index, seriesIndex, stackIndex, sideBySideIndex, series, 0); }

        /// <summary>
        /// Lays out category bounds with a baseline of 0.
        /// </summary>
        public virtual void CalculateCategoryBounds(ItemLayoutInfo info, int index, int sideBySideIndex, double val, SeriesObject series)
        { this.CalculateCategoryBounds(info, index, sideBySideIndex, val, series, 0); }

        /// <summary>
        /// Works out an item's value end (val) and baseline (zero) and passes both to
        /// CalculateCategoryBounds, or marks info invalid when either is NaN. Stacks above the
        /// first shift both ends by the same-sign stacks below: stacks {2, -1, 3} at stackIndex 2
        /// give zero 2 and val 5. A range series uses this array as the baseline and the next array
        /// as the value, and a waterfall item starts from the previous item's value.
        /// </summary>
        protected virtual void CalculateValueBoundsHelper(ItemLayoutInfo info, int index, int seriesIndex, int stackIndex, int sideBySideIndex, SeriesObject series, int minMaxType)
        {
            info.isValid = true;
            double zero = 0;
            double val = this.GetValueForInterval(index, seriesIndex, stackIndex, minMaxType);

            CPList stackKeys = series.stackKeys;
            CPList data = series.data;
            if (stackKeys.Count == data.Count && stackIndex > 0)
            {
                bool isPos = val >= 0;
                // A value of exactly 0 counts as both signs, so it stacks on every nonzero lower
                // value.
                bool isNeg = val <= 0;
                for (int i = 0; i < stackIndex; i++)
                {
                    double tempVal = 0;
                    tempVal = this.GetValueForInterval(index, seriesIndex, i, minMaxType);
                    if (isPos && tempVal > 0 ||
                        isNeg && tempVal < 0)
                    {
                        val += tempVal;
                        zero += tempVal;
                    }
                }
            }
            else if (series.IsRangeSeries())
            {
                zero = val;
                val = this.GetValueForInterval(index, seriesIndex, stackIndex + 1, minMaxType);
            }
            else if (series.type == CombinedDataItemType.Waterfall)
            {
                // The first waterfall item keeps a baseline of 0.
                if (index > 0)
                {
                    zero = this.GetValueForInterval(index - 1, seriesIndex, stackIndex, minMaxType);
                }
            }

            // In stack100 mode both ends are divided by the item's sum of absolute stack values,
            // so the example above becomes zero 1/3 and val 5/6. A sum of 0 gives NaN or Infinity,
            // and NaN makes the item invalid below.
            if (this.actualStack100ModeEnabled && series.IsStackSeries())
            {
                double sum = 0;
                for (int i = 0; i < stackKeys.Count; i++)
                {
                    double temp = this.GetValueForInterval(index, seriesIndex, i, minMaxType);
                    if (!double.IsNaN(temp))
                    {
                        sum += System.Math.Abs(temp);
                    }
                }
                val = val / sum;
                zero = zero / sum;
            }

            if (double.IsNaN(val) ||
                double.IsNaN(zero))
            {
                info.isValid = false;
                return;
            }
            this.CalculateCategoryBounds(info, index, sideBySideIndex, val, series, zero);
        }

        /// <summary>
        /// Works like CalculateValueBounds, but the caller picks raw, bucket-max or bucket-min
        /// values through dataSubsetType.
        /// </summary>
        public virtual void CalculateCategoryValueBounds(ItemLayoutInfo info, int index, int seriesIndex, int stackIndex, int sideBySideIndex, SeriesObject series, int dataSubsetType)
        { this.CalculateValueBoundsHelper(info, index, seriesIndex, stackIndex, sideBySideIndex, series, dataSubsetType); }

        /// <summary>
        /// Subclasses map val and zero to positions and fill info. It is empty here, so the base
        /// layout produces no geometry.
        /// </summary>
        public virtual void CalculateCategoryBounds(ItemLayoutInfo info, int index, int sideBySideIndex, double val, SeriesObject series, double zero)
        {
        }

        /// <summary>
        /// Subclass hook that maps a value to a coordinate; it returns 0 here, as do the scatter
        /// and category variants below.
        /// </summary>
        public virtual float CalculateValuePosition(double val, SeriesObject series)
        {
            // pure virtual
            return 0;
        }

        public virtual float CalculateScatterValuePosition(double val, SeriesObject series, bool primary)
        {
            // pure virtual
            return 0;
        }

        public virtual float CalculateCategoryPosition(float index)
        {
            // pure virtual
            return 0;
        }

        public override int GetValueInterval()
        {
            return this.valueInterval;
        }

        /// <summary>
        /// Allocates a fresh array of four floats per stack key on every call and stores it on the
        /// series. The caller fills the returned array, and because it is the same instance, the
        /// series sees those values.
        /// </summary>
        public override float[] GetLegendPositions(int seriesIndex)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            series.legendPositions = new float[series.stackKeys.Count * 4];
            return series.legendPositions;
        }

        /// <summary>
        /// Uses the stack title, falling back to the stack key when the title is empty.
        /// </summary>
        public override string GetLabelForLegend(int seriesIndex, int itemIndex)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            string legendLabel = (string)series.stackTitles[itemIndex];
            if (legendLabel.Equals(""))
            {
                return (string)series.stackKeys[itemIndex];
            }
            return legendLabel;
        }

        /// <summary>
        /// Gives one legend entry per stack key.
        /// </summary>
        public override int  GetNumberOfLegendItemsInSeries(int seriesIndex)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];

            return series.stackKeys.Count; 
        }

        /// <summary>
        /// Returns true as soon as any series uses a different y-axis location from the first
        /// series. No series, or a single shared location, gives false.
        /// </summary>
        public override bool IsLegendSplit()
        {
            YAxisLocation currentLocation = YAxisLocation.Left;
            bool first = false;
            for (int i = 0; i < this.seriesList.Count; i++)
            {
                YAxisLocation seriesLocation = this.GetSeriesYAxisLocation(i);
                if (first)
                {
                    if (currentLocation != seriesLocation)
                    {
                        return true;
                    }
                }
                else
                {
                    currentLocation = seriesLocation;
                    first = true;
                }
            }
            return false;
        }

        public override YAxisLocation GetSeriesYAxisLocation(int seriesIndex)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            return series.yLocation;
        }

        public override LegendIconShape GetLegendIconShape(int seriesIndex)
        {
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];
            return ChartsUtility.GetIconShape(series.type);
        }

        /// <summary>
        /// Sums the absolute values of all stacks for a raw item, skipping NaN: {2, -1, NaN} gives
        /// 3. It matches the per-item total that CalculateAxisMinMax stores in stackTotals, but is
        /// computed on demand from the data.
        /// </summary>
        public double GetSeriesTotal(int index, int seriesIndex)
        {
            double retVal = 0;
            SeriesObject series = (SeriesObject)this.seriesList[seriesIndex];

            for (int i = 0; i < series.stackKeys.Count; i++)
            {
                double val = this.ValueForItem(index, seriesIndex, i);
                if (double.IsNaN(val))
                {
                    continue;
                }
                retVal += System.Math.Abs(val);
            }
            return retVal;
        }
    }
}
