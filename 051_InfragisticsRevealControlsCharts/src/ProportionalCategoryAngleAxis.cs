/*
 * Lays out chart categories around a circle in proportion to a numeric value column, the way a pie
 * chart does: each item's arc is its share of the sum of the valid values. Items below a threshold
 * are folded into one extra "Others" slice at the end. EnsureSumCore rebuilds parallel start and
 * width lists, measured in fractions of one full turn, only when _sumDirty is set. The flag is set
 * by changes to the value path, the value column, the Others settings, the items source, or by
 * data events from the source. GetScaledAngle and GetUnscaledAngle convert between item positions
 * and radians through those lists, and most other readers call EnsureSumCore before using them.
 * ItemsCount includes the Others slice, so that slice always has the last index.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Collections;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// An angle axis that distributes values by proportion up to 100%.
    /// </summary>
    [WidgetModuleAttribute("RadialChart")]
    [WidgetIgnoreDependsAttribute("XamDataChart")]
    public class ProportionalCategoryAngleAxis : CategoryAngleAxis, ICoalescingModerator
    {
        #region Constructor
        /// <summary>
        /// Creates an instance of a ProportionalCategoryAngleAxis
        /// </summary>
        public ProportionalCategoryAngleAxis()
        {
        }
        #endregion Constructor

        #region Fields
        /// <summary>
        /// When true, the next EnsureSumCore call recomputes _sum, _starts, _widths and the Others
        /// state; every change that could affect proportions sets it back to true.
        /// </summary>
        private bool _sumDirty = true;
        /// <summary>
        /// Sum of the finite, non-negative values in the value column; stays NaN when no such value
        /// exists, which makes EnsureSumCore give every item an equal share.
        /// </summary>
        private double _sum = double.NaN;
        /// <summary>
        /// Arc width of each item as a fraction of a full turn, parallel to _starts; NaN marks an
        /// item folded into Others, and an Others slice adds one extra entry at the end.
        /// </summary>
        private List<double> _widths = new List<double>();
        /// <summary>
        /// Fraction of a full turn where each item's arc begins, kept in ascending order so
        /// GetUnscaledAngle can binary-search it; a folded item shares its start with the next
        /// visible item.
        /// </summary>
        private List<double> _starts = new List<double>();
        /// <summary>
        /// True for each data item folded into Others; the appended Others slice itself is stored
        /// as false.
        /// </summary>
        private List<bool> _isOthersValue = new List<bool>();
        /// <summary>
        /// Sum of the folded values, or NaN when there is no Others slice.
        /// </summary>
        private double _othersValue = Double.NaN;
        /// <summary>
        /// Index of the appended Others slice in _starts and _widths, or -1 when there is none.
        /// </summary>
        private int _othersIndex = -1;
        /// <summary>
        /// Set by EnsureSumCore only when the folded values add up to more than zero;
        /// ResolveItemsCount adds one item for it.
        /// </summary>
        private bool _hasOthersSlice;
        #endregion Fields

        #region ValueMemberPath Dependency Property
        private const string ValueMemberPathPropertyName = "ValueMemberPath";
        private string _valueMemberPath;

        /// <summary>
        /// Gets or sets the ValueMemberPath.
        /// </summary>
        public string ValueMemberPath
        {
            get { return this._valueMemberPath; }
            set
            {
                var oldValue = this.ValueMemberPath;
                // Raises a change only when the path really differs; PropertyUpdatedOverride
                // reacts by registering a new column under this path.
                if (value != oldValue)
                {
                    this._valueMemberPath = value;
                    RaisePropertyChanged(ValueMemberPathPropertyName, oldValue, this.ValueMemberPath);
                }
            }
        }

        #endregion ValueMemberPath Dependency Property
        #region GetItemValue Override

        /// <inheritdoc />
        public override object GetItemValue(
            object item,
            string memberPathName)
        {
            // The raw name is resolved first so the label check compares against the actual member
            // path.
            var memberPath = this.ResolveMemberPath(memberPathName);

            // The Others slice has no data item behind it, so label lookups for an
            // OthersCategoryContext are answered with the Others text instead of being read from
            // the source.
            if (this.HasOthersCategory && memberPath == LabelPropertyName && item is OthersCategoryContext)
            {
                return ResolveOthersCategoryText();
            }

            return base.GetItemValue(item, memberPathName);
        }

        
        #endregion GetItemValue Override

        #region NormalizationMayContainUnknowns Property

        /// <inheritdoc />
        public bool NormalizationMayContainUnknowns
        {
            // Assume that it may contain unknowns if we don't have a value column.
            // It need not be any more specific than that since this active value column
            // will only be non-null if we have active data.
            get { return this.ValueColumn == null || this.ValueColumn.MayContainUnknowns; }
        }

        #endregion NormalizationMayContainUnknowns Property

        #region ValueColumn Property

        internal const string ValueColumnPropertyName = "ValueColumn";

        /// <summary>
        /// Column registered on FastItemsSource under ValueMemberPath; null when there is no
        /// source, which also makes EnsureSumCore fall back to equal widths.
        /// </summary>
        private Infragistics.Reveal.IFastItemColumn<double> _valueColumn;

        /// <summary>
        /// Gets or sets the active value column.
        /// </summary>
        private Infragistics.Reveal.IFastItemColumn<double> ValueColumn
        {
            get
            {
                return this._valueColumn;
            }
            set
            {
                // Raises a change only on a different column instance, so registering the same
                // column again does not trigger a recomputation.
                if (this._valueColumn != value)
                {
                    var oldValue = this._valueColumn;
                    this._valueColumn = value;

                    this.RaisePropertyChanged(ValueColumnPropertyName, oldValue, this._valueColumn);
                }
            }
        }

        #endregion ValueColumn Property

        #region OthersCategoryThreshold Property
        /// <summary>
        /// Threshold below which an item is folded into Others; it is a percentage of the sum or an
        /// absolute value, depending on OthersCategoryType.
        /// </summary>
        internal const string OthersCategoryThresholdPropertyName = "OthersCategoryThreshold";

        /// <summary>
        /// Identifies the <see cref="OthersCategoryThreshold"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty OthersCategoryThresholdProperty = DependencyProperty.Register(
            OthersCategoryThresholdPropertyName,
            typeof(double),
            typeof(ProportionalCategoryAngleAxis),
            new PropertyMetadata(
                3.0,
                (o, e) =>
                {
                    ((ProportionalCategoryAngleAxis)o).RaisePropertyChanged(OthersCategoryThresholdPropertyName, e.OldValue, e.NewValue);
                }));

        /// <summary>
        /// When categories aggregate a small enough percent or sum, categories less than this value will get lumped together into "Others" category.
        /// </summary>
        [WidgetDefaultNumber(3.0)]
        public double OthersCategoryThreshold
        {
            get { return (double)this.GetValue(OthersCategoryThresholdProperty); }
            set { this.SetValue(OthersCategoryThresholdProperty, value); }
        }
        #endregion OthersCategoryThreshold Dependency Property

        #region OthersCategoryType Property
        internal const string OthersCategoryTypePropertyName = "OthersCategoryType";

        /// <summary>
        /// Identifies the <see cref="OthersCategoryType"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty OthersCategoryTypeProperty = DependencyProperty.Register(
            OthersCategoryTypePropertyName,
            typeof(OthersCategoryType),
            typeof(ProportionalCategoryAngleAxis),
            new PropertyMetadata(
                OthersCategoryType.Percent,
                (o, e) =>
                {
                    ((ProportionalCategoryAngleAxis)o).RaisePropertyChanged(OthersCategoryTypePropertyName, e.OldValue, e.NewValue);
                }));

        /// <summary>
        /// Gets or sets whether the <see cref="OthersCategoryThreshold"/> is a percent or an absolute value.
        /// </summary>
        [WidgetDefaultString("percent")]
        public OthersCategoryType OthersCategoryType
        {
            get { return (OthersCategoryType)this.GetValue(OthersCategoryTypeProperty); }
            set { this.SetValue(OthersCategoryTypeProperty, value); }
        }
        #endregion OthersCategoryType Dependency Property

        #region OthersCategoryText Property
        internal const string OthersCategoryTextPropertyName = "OthersCategoryText";

        /// <summary>
        /// Identifies the <see cref="OthersCategoryText"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty OthersCategoryTextProperty = DependencyProperty.Register(
            OthersCategoryTextPropertyName,
            typeof(string),
            typeof(ProportionalCategoryAngleAxis),
            new PropertyMetadata(
                new SRProvider().PieChart_Others,
                (o, e) =>
                {
                    ((ProportionalCategoryAngleAxis)o).RaisePropertyChanged(OthersCategoryTextPropertyName, e.OldValue, e.NewValue);
                }));

        /// <summary>
        /// Gets or sets the label text of the "Others" category.
        /// </summary>
        [WidgetDefaultString("Others")]
        public string OthersCategoryText
        {
            get { return (string)this.GetValue(OthersCategoryTextProperty); }
            set { this.SetValue(OthersCategoryTextProperty, value); }
        }
        #endregion OthersCategoryText Dependency Property

        /// <summary>
        /// Registers a double column on the current items source; callers must make sure
        /// FastItemsSource is not null before calling.
        /// </summary>
        internal Infragistics.Reveal.IFastItemColumn<double> RegisterDoubleColumn(string memberPath)
        {
            return this.FastItemsSource.RegisterColumn(memberPath);
        }

        /// <summary>
        /// Property Upated Override
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="propertyName"></param>
        /// <param name="oldValue"></param>
        /// <param name="newValue"></param>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            // The base class handles its own properties first; each branch below handles one case,
            // and the branches do not fall through to each other.
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            if (propertyName == ValueMemberPathPropertyName)
            {
                // With no source yet, the path is only stored; the column gets registered later,
                // when the FastItemsSource branch runs.
                if (this.FastItemsSource != null)
                {
                    // The old column is deregistered before the replacement is registered, so the
                    // source does not keep a column for the previous path.
                    this.FastItemsSource.DeregisterColumn(this.ValueColumn);
                    this.ValueColumn = this.RegisterDoubleColumn(this.ValueMemberPath);
                }
            }
            else if (propertyName == ValueColumnPropertyName)
            {
                // A different column means different values, so proportions and Others membership
                // must be rebuilt before the axis is drawn again.
                this._sumDirty = true;
                this._hasOthersSlice = false;
                this.RenderAxis();
            }
            else if(propertyName == OthersCategoryTextPropertyName || propertyName == OthersCategoryThresholdPropertyName || propertyName == OthersCategoryTypePropertyName)
            {
                // The threshold, its type and the label can all change which items are folded, so
                // the layout is marked for recomputation.
                this._sumDirty = true;
                this._hasOthersSlice = false;
                this.RenderAxis();
            }
            else if (propertyName == FastItemsSourcePropertyName)
            {
                this._sumDirty = true;
                this._hasOthersSlice = false;

                // The old column belongs to the old source, so it is deregistered there and
                // cleared before a column is registered on the new source.
                var oldFastItemsSource = oldValue as Infragistics.Reveal.IFastItemsSource;
                if (oldFastItemsSource != null)
                {
                    oldFastItemsSource.DeregisterColumn(this.ValueColumn);
                    this.ValueColumn = null;
                }

                // A column is registered only when the new value is a fast items source; if it is
                // not, ValueColumn stays null and the equal-width fallback applies.
                if (newValue is Infragistics.Reveal.IFastItemsSource)
                {
                    this.ValueColumn = this.RegisterDoubleColumn(this.ValueMemberPath);
                }

                this.RenderAxis();
            }
        }

        /// <summary>
        /// On Fast Items Source Event
        /// </summary>
        /// <param name="e">FastItemsSourceEventArgs</param>
        protected override void OnFastItemsSourceEvent(FastItemsSourceEventArgs e)
        {
            base.OnFastItemsSourceEvent(e);

            // Any data event from the source (add, remove, change) can change the sum, so the
            // layout is rebuilt lazily on next use.
            this._sumDirty = true;
            this._hasOthersSlice = false;
        }


        #region Layout Impl

        #region GetScaledAngle Override

        /// <inheritdoc />
        public override double GetScaledAngle(double unscaledAngle)
        {
            // Refreshes _starts and _widths before they are indexed below.
            this.EnsureSumCore();

            if (double.IsNaN(unscaledAngle) || double.IsInfinity(unscaledAngle))
            {
                return double.NaN;
            }
        
            // The count includes the Others slice, so one unit of unscaled angle equals one slice,
            // including the last one.
            var itemCount = this.CachedItemsCount;

            // number between 0 and itemCount
            double itemsIntoCircle = unscaledAngle % itemCount;
            // C# % keeps the sign of the dividend, so a negative remainder is shifted into [0,
            // itemCount); for example, with 5 items, -1 % 5 = -1 becomes 4.
            if (itemsIntoCircle < 0)
            {
                itemsIntoCircle = itemCount + itemsIntoCircle;
            }

            var itemIndex = (int)Math.Floor(itemsIntoCircle);

            double startsAt = this._starts[itemIndex];

            // The fractional part of the position inside the item; for example, 1.5 gives item 1
            // with itemPart 0.5.
            double itemPart = itemsIntoCircle - itemIndex;
            double itemWidthPart = 0.0;                                                      // default to 0 - handles NaN case            
            
            // A folded item has zero visible width, so every position inside it maps to its start,
            // which is also where the next visible slice begins.
            if (double.IsNaN(_widths[itemIndex])) // handle NaN for "Other" category
            {
                itemWidthPart = 0.0 * itemPart;
            }
            else
            {
                itemWidthPart = _widths[itemIndex] * itemPart;
            }

            // Worked example with values 50, 30, 18, 2 and a 3% threshold: starts are 0, 0.5, 0.8,
            // 0.98, 0.98; for position 1.5, this gives 0.5 + 0.3 × 0.5 = 0.65 of a turn.
            double whereInRun = startsAt + itemWidthPart;

            // Inversion mirrors the fraction, so items run the other way around the circle.
            if (this.IsInvertedCached)
            {
                whereInRun = 1.0 - whereInRun;
            }


            var angle = whereInRun * 2 * Math.PI;

            // Positions past the last item add whole turns; for example, 6.5 with 5 items maps
            // like 1.5 plus 2π × floor(1.3) = 2π.
            if (unscaledAngle >= itemCount)
            {
                angle += 2 * Math.PI * Math.Floor(unscaledAngle / itemCount);
            }

            // Negative positions subtract whole turns; for example, -1 with 5 items maps like item
            // 4 minus 2π × |floor(-0.2)| = 2π.
            if (unscaledAngle < 0.0)
            {
                angle -= 2 * Math.PI * Math.Abs(Math.Floor(unscaledAngle / itemCount));
            }

            // The start-angle offset is added last, so all the arithmetic above works relative to
            // the start of the circle.
            return angle + this._startAngleOffsetRadians;
        }

        #endregion GetScaledAngle Override

        #region IsPiecewise Override

        /// <inheritdoc />
        public override bool IsPiecewise
        {
            get
            {
                // Reports that positions on this axis are not spread evenly, since each category
                // has its own width.
                return true;
            }
        }

        #endregion IsPiecewise Override


        #region GetItemGroupCenter Override

        /// <inheritdoc />
        [UnownedAttribute]
        internal override double GetItemGroupCenter(
            
            int index,
            int seriesIndex, 
            Rect windowRect,
            Rect viewportRect, 
            Rect effectiveViewportRect)
        {
            // With a single group, or outside the multi-group case, the center is the middle of
            // the slice.
            double itemInGroupCenterRatio = 0.5;
            if (this.Mode2GroupCount > 1)
            {
                var gap = ResolveActualGap(windowRect, viewportRect, effectiveViewportRect);

                double overlap = 0;
                if (!double.IsNaN(this.Overlap))
                {
                    overlap = Math.Min(this.Overlap, 1.0);
                }

                // Half the gap is taken off the slice, a quarter on each side, and the groups
                // share what is left; overlap is capped at 1 so it cannot go past full overlap.
                var groupsTotalWidth = (1 - 0.5 * gap);
                var groupWidth = groupsTotalWidth / (this.Mode2GroupCount - (this.Mode2GroupCount - 1) * overlap);

                var groupEmptyWidth = (groupsTotalWidth - groupWidth) / (this.Mode2GroupCount - 1);
                // Example with gap 0, overlap 0 and 2 groups: groupWidth is 0.5 and
                // groupEmptyWidth is 0.5, so series 0 is centered at 0.25 of the slice and series
                // 1 at 0.75.
                itemInGroupCenterRatio = 0.25 * gap + 0.5 * groupWidth + seriesIndex * (groupEmptyWidth);
                
            }

            // The ratio is applied to this item's own arc size instead of a uniform category size,
            // so group centers follow proportional slices.
            return this.GetItemCategorySize(index, windowRect, viewportRect, effectiveViewportRect) * itemInGroupCenterRatio;
        }
        #endregion GetItemGroupCenter Override

        #region GetItemCategorySize Override

        internal virtual double GetItemCategorySize(int index, Rect windowRect, Rect viewportRect, Rect effectiveViewportRect)
        {
            // Indexes outside the items fall back to the base class's uniform category size.
            if (index < 0 || index > this.ItemsCount - 1)
            {
                return this.GetCategorySize(windowRect, viewportRect, effectiveViewportRect);
            }
            
            this.EnsureSumCore();

            // A folded item has no arc of its own, so NaN is passed on to callers.
            if (double.IsNaN(_widths[index]))
            {
                return double.NaN;
            }
            // Converts the width from a fraction of a turn to radians; for example, 0.3 gives
            // about 1.885.
            return 2 * Math.PI * _widths[index];
        }

        #endregion GetItemCategorySize Override

        #region GetItemGroupSize Override

        internal override double GetItemGroupSize(int index, Rect windowRect, Rect viewportRect, Rect effectiveViewportRect)
        {
            this.EnsureSumCore();
            var gap = ResolveActualGap(windowRect, viewportRect, effectiveViewportRect);

            double overlap = 0;
            if (!double.IsNaN(this.Overlap))
            {
                overlap = Math.Min(this.Overlap, 1.0);
            }

            // Same split as in GetItemGroupCenter: half the gap is removed and the rest is divided
            // among groups, with overlap letting neighbors share space.
            var groupsTotalWidth = (1 - 0.5*gap);

            // Indexes outside the items fall back to the base class's uniform group size.
            if (index < 0 || index > this.ItemsCount - 1)
            {
                return this.GetGroupSize(windowRect, viewportRect, effectiveViewportRect);
            }

            var width = _widths[index];
            if (double.IsNaN(width))
            {
                return double.NaN;
            }

            // Example: width 0.3, gap 0, 2 groups, no overlap gives 2π × 0.3 / 2, which is about
            // 0.942 radians per group.
            return 2*Math.PI * width * groupsTotalWidth / (this.Mode2GroupCount - (this.Mode2GroupCount - 1)*overlap);
        }

        #endregion GetItemGroupSize Override

        #endregion Layout Impl

        #region ResolveItemsCount Override

        /// <summary>
        /// This method corresponds to the ItemsCount property, which is only
        /// defined in the base class for certain subclasses, else must be
        /// determined by this virtual method.  It is protected, because it
        /// is generally accessed only through the ItemsCount property, or in
        /// certain situations where a subclass of this class less capable of
        /// correctly anticipating the change in ItemsSource must access the
        /// count before it can be sure it has been changed via the ItemsSource.
        /// </summary>
        /// <returns>The resolved count of items.</returns>
        protected override int ResolveItemsCount()
        {
            // Without a source there are no items and nothing to compute.
            if (this.FastItemsSource == null)
            {
                return 0;
            }

            // EnsureSumCore calls this method too, but it clears _sumDirty first, so this nested
            // call does not recompute again and only sees _hasOthersSlice once the build has set
            // it.
            this.EnsureSumCore();
            
            if (this._hasOthersSlice)
            {
                // The Others slice is an extra item after the data items; for example, 4 data
                // items plus Others gives a count of 5.
                return base.ResolveItemsCount() + 1;
            }
            
            return base.ResolveItemsCount();
        }

        #endregion ResolveItemsCount Override

        #region IsOthersIndex Override
        protected override bool IsOthersIndex(int index)
        {
            // The Others slice is always the last item, but only when one exists.
            return this.HasOthersCategory && index == this.ItemsCount - 1;
        }

        #endregion IsOthersIndex Override

        #region GetOthersLabel Override
        protected override string GetOthersLabel()
        {
            return this.ResolveOthersCategoryText();
        }

        #endregion GetOthersLabel Override

        #region ShouldSkipLabelIndex Override
        protected override bool ShouldSkipLabelIndex(int index)
        {
            // Folded items have NaN width and share their start with the next slice, so their
            // labels are skipped to avoid labels stacked on each other.
            if(index >= 0 && index < this.ItemsCount)
            {
                var width = _widths[index];
                if (double.IsNaN(width))
                {
                    return true;
                }
            }

            return base.ShouldSkipLabelIndex(index);
        }

        #endregion ShouldSkipLabelIndex Override

        #region RenderAxisOverride Override
        protected override void RenderAxisOverride(bool animate)
        {
            // Proportions must be current before the base class lays out labels and gridlines.
            this.EnsureSumCore();
            base.RenderAxisOverride(animate);
        }

        #endregion RenderAxisOverride Override

        #region ICoalescingModerator

        void ICoalescingModerator.EnsureSum()
        {
            // Lets external collaborators request the lazy recomputation through the interface
            // without calling the private method directly.
            this.EnsureSumCore();
        }

        #endregion ICoalescingModerator

        #region EnsureSumCore
        private void EnsureSumCore()
        {
            if (this._sumDirty)
            {
                    // The flag is cleared first so that the nested ResolveItemsCount call cannot
                    // start EnsureSumCore again, and the Others state is reset so that call
                    // returns only the data count.
                    this._sumDirty = false;
                    this._hasOthersSlice = false;  //reset other slice
                    this.ItemsCount = ResolveItemsCount();
                    this._othersValue = double.NaN;
                    this._othersIndex = -1;
                
                if(this.ValueColumn != null && this.ValueColumn.Count > 0)
                {
                    this._sum = double.NaN;

                    var first = true;
                    // First pass: sums only finite, non-negative values; _sum turns from NaN to 0
                    // at the first valid value, so a column with no valid values leaves it NaN.
                    for (var i = 0; i < this.ValueColumn.Count; i++)
                    {
                        var value = this.ValueColumn[i];

                        if (double.IsNaN(value) || double.IsInfinity(value) || value < 0)
                        {
                            continue;
                        }

                        if (first)
                        {
                            first = false;
                            this._sum = 0.0;
                        }

                        this._sum += value;
                    }

                    double arcLeftOver = 0.0;
                    this._widths.Clear();
                    this._starts.Clear();
                    this._isOthersValue.Clear();
                    var total = 0.0;

                    // Second pass: builds one entry per data item, in order, with starts
                    // accumulating the visible widths.
                    for (var i = 0; i < this.ValueColumn.Count; i++)
                    {
                        double currentValue = 0.0;
                        // Without any valid value, every item gets an equal share; for example, 4
                        // items each get 0.25.
                        if (double.IsNaN(this._sum))
                        {
                            currentValue = 1.0 / this.ItemsCount;
                            this._starts.Add(arcLeftOver);
                            this._widths.Add(currentValue);
                            this._isOthersValue.Add(false);
                            arcLeftOver += currentValue;
                            continue;
                        }
                        else
                        {
                            var valueAtIndex = this.ValueColumn[i]; 
                            if (double.IsNaN(valueAtIndex) || double.IsInfinity(valueAtIndex) || valueAtIndex < 0.0)
                            {
                                // Invalid or negative values count as zero, so under the percent
                                // threshold they end up folded into Others.
                                currentValue = 0;
                            }
                            else
                            {
                                currentValue = valueAtIndex;
                            }
                        }

                        bool isOthersValue = false;
                        // Under AbsoluteValue the raw value is compared to the threshold;
                        // otherwise its percentage of the sum is compared, for example 2 out of
                        // 100 gives 2%, which is below 3.
                        if (this.OthersCategoryType == OthersCategoryType.AbsoluteValue)
                        {
                            if (currentValue < this.OthersCategoryThreshold)
                            {
                                isOthersValue = true;
                            }
                        }
                        else if (((currentValue / this._sum) * 100.0) < this.OthersCategoryThreshold)
                        {
                            isOthersValue = true;
                        }

                        // A folded item keeps a start but gets NaN width, and arcLeftOver does not
                        // move, so it takes no space on the circle; its value goes into total for
                        // the Others slice.
                        if (isOthersValue)
                        {
                            this._starts.Add(arcLeftOver);
                            this._widths.Add(double.NaN);
                            this._isOthersValue.Add(true);
                            total += currentValue; // we are going to lump this into one slice.
                            continue;
                        }

                        this._starts.Add(arcLeftOver);
                        // A visible item's width is its share of the sum; for example, 30 out of
                        // 100 gives 0.3.
                        this._widths.Add(currentValue / this._sum);
                        this._isOthersValue.Add(false);

                        arcLeftOver += currentValue / this._sum;
                    }

                    // The Others slice is appended only when the folded values add up to more than
                    // zero, so folded zeros alone do not create one; with the example values it
                    // starts at 0.98 with width 0.02.
                    if (total > 0.0)
                    {
                        this._hasOthersSlice = true;
                        this._starts.Add(arcLeftOver);
                        this._widths.Add(total / this._sum);
                        this._isOthersValue.Add(false);
                        this._othersValue = total;
                        // Records the slice's position, which equals the data item count because
                        // one entry was added per data item before it.
                        this._othersIndex = this._starts.Count - 1;
                    }
                }
                else if(this.ItemsCount > 0)
                {
                    // With no usable value column but a known item count, the circle is split
                    // evenly, for example into thirds for 3 items.
                    this._widths.Clear();
                    this._starts.Clear();
                    double begin = 0.0;
                    for (int i = 0; i < this.ItemsCount; i++)
                    {
                        this._starts.Add(begin);
                        this._widths.Add(1.0 / this.ItemsCount);
                        begin +=  (1.0 / this.ItemsCount);
                    }
                    
                }
                // Recomputed now that _hasOthersSlice is final, so ItemsCount includes the Others
                // slice when there is one.
                this.ItemsCount = ResolveItemsCount();
            }
        }
        #endregion EnsureSumCore

        #region OthersValue Property

        /// <summary>
        /// Gets the summed value of the Others category.
        /// </summary>
        public double OthersValue
        {
            // NaN unless the last recomputation created an Others slice.
            get { return this._othersValue; }
        }

        #endregion OthersValue Property

        #region OthersIndex Property

        /// <summary>
        /// Gets the others index.
        /// </summary>
        public int OthersIndex
        {
            get { return this._othersIndex; }
        }

        #endregion OthersIndex Property

        #region HasOthersCategory Property

        /// <summary>
        /// Whether there is an Others category slice.
        /// </summary>
        public bool HasOthersCategory
        {
            // Reads the flag without calling EnsureSumCore, so it shows the last computed state.
            get { return this._hasOthersSlice; }
        }

        #endregion HasOthersCategory Property

        #region GetScaledValueList Override

        /// <inheritdoc />
        public override void GetScaledValueList(IList<double> unscaledValues, int startIndex, int count, ScalerParams p)
        {
            // Converts entries of the list in place through GetScaledValue, overwriting the
            // unscaled input.
            for (int i = startIndex; i < count; i++)
            {
                unscaledValues[i] = this.GetScaledValue(unscaledValues[i], p);
            }
        }

        #endregion GetScaledValueList Override

        #region GetUnscaledAngle Override

        /// <inheritdoc />
        public override double GetUnscaledAngle(double scaledAngle)
        {
            // Refreshes _starts and _widths before they are searched below.
            this.EnsureSumCore();

            if (double.IsNaN(scaledAngle) || double.IsInfinity(scaledAngle))
            {
                return double.NaN;
            }

            // The angle is first brought into a standard range, then moved by whole turns until it
            // lies within one turn after the start offset.
            scaledAngle = CoreGeometryUtil.SimplifyAngleRadians(scaledAngle);

            // we normalize the angle to be between [StartAngle, StartAngle + 2*PI).
            for (; scaledAngle < this._startAngleOffsetRadians; scaledAngle += 2 * Math.PI) { }
            for (; scaledAngle > this._startAngleOffsetRadians + 2 * Math.PI; scaledAngle -= 2 * Math.PI) { }

            // Turns the angle into a fraction of a full turn measured from the start offset; for
            // example, 0.65 × 2π past the offset gives 0.65.
            double unscaledValue = (scaledAngle - this._startAngleOffsetRadians) / (2 * Math.PI);

            // Reverses the mirroring done in GetScaledAngle; note that this reads IsInverted,
            // while GetScaledAngle reads IsInvertedCached.
            if (IsInverted)
            {
                unscaledValue = 1.0 - unscaledValue;
            }

            int index = -1;
            {
                // Searches the ascending starts for the fraction; an exact match returns that
                // slice, which can be any one of several equal starts when folded items share a
                // start.
                index = ArrayUtil.BinarySearch<double>(this._starts, delegate(double item)
                {
                    if (unscaledValue < item)
                    {
                        return -1;
                    }
                    else if (unscaledValue > item)
                    {
                        return 1;
                    }

                    return 0;
                });

                // A negative result is treated as the complement of the insertion point, and
                // stepping back one gives the last slice starting below the fraction; for example,
                // 0.65 gets insertion point 2 and so slice 1.
                if (index < 0)
                {
                    index = ~index;
                    index--;
                }

            }

            // Clamping keeps the index valid for fractions outside the starts, such as values
            // below the first start or rounding just past the end.
            if (index < 0)
            {
                index = 0;
            }

            if (index > this._starts.Count - 1)
            {
                index = this._starts.Count - 1;
            }

            var start = this._starts[index];
            var width = this._widths[index];
            // A folded item has no width to divide by, so any angle on it maps to its index.
            if (double.IsNaN(width))
            {
                unscaledValue = index;
            }
            else
            {
                // Inverse of GetScaledAngle: 1 + (0.65 - 0.5) / 0.3 gives 1.5.
                unscaledValue = index + (unscaledValue - start) / (width);
            }

            return unscaledValue;
        }

        #endregion GetUnscaledAngle Override

        #region IsOthersValue

        /// <summary>
        /// Determines if value at index is the lumped Others value
        /// </summary>
        /// <param name="index">Integer Index of value</param>
        /// <returns>Whether value at index is Others value.</returns>
        public bool IsOthersValue(int index)
        {
            // Out-of-range indexes, including the appended Others slice, report false.
            if (index < 0 || index > this._isOthersValue.Count - 1)
            {
                return false;
            }

            return this._isOthersValue[index];
        }

        #endregion IsOthersValue

        #region GetValueLabel Override

        /// <inheritdoc />
        public override string GetValueLabel(double value)
        {
            double index = value;
            // Mode0 places labels on category positions, so it rounds; the other modes place
            // labels on slices, so they take the item the value falls inside.
            if (this.CategoryMode == CategoryMode.Mode0)
            {
                index = (int)Math.Round(value);
            }
            else
            {
                index = (int)Math.Floor(value);
            }
            

            // Any value at or past the last item is labeled as the Others slice when one exists.
            if (this.HasOthersCategory && index >= this.ItemsCount - 1)
            {
                index = this.ItemsCount - 1;
                return this.ResolveOthersCategoryText();
            }

            return base.GetValueLabel(value);
        }

        #endregion GetValueLabel Override

        #region ResolveOthersCategoryText

        /// <summary>
        /// Resolves the value for OthersCategoryText
        /// </summary>
        /// <returns>The resolved value.</returns>
        protected internal string ResolveOthersCategoryText()
        {
            // Falls back to "Others" when the property has been set to null.
            return this.OthersCategoryText != null ? this.OthersCategoryText : "Others";
        }

        #endregion ResolveOthersCategoryText

        #region GetNormalizingValueAtIndex
        /// <summary>
        /// Gets value of slice at index, for the active value column
        /// </summary>
        /// <param name="index">Integer index to get slice value at.</param>
        /// <param name="fallbackValue">Value to use in case value column is null or index is out of bounds</param>
        /// <returns>The value of the Value Column, at the index.</returns>
        public double GetNormalizingValueAtIndex(int index, double fallbackValue)
        {
            // Only data items have raw values; indexes beyond the column, such as the appended
            // Others slice, get the fallback.
            if (index < 0 || this.ValueColumn == null || index > this.ValueColumn.Count - 1)
            {
                return fallbackValue;
            }

            // Returns the raw column value, which can be NaN or negative, not the value as cleaned
            // up in EnsureSumCore.
            return this.ValueColumn[index];
        }

        #endregion GetNormalizingValueAtIndex

        #region GetPercentageValue

        /// <summary>
        /// Gets the percentage of the value. Relative to sum.
        /// </summary>
        /// <param name="labelIndex">The label index.</param>
        /// <returns>
        /// The calculated percent value.
        /// </returns>
        public double GetPercentageValue(int labelIndex)
        {
            // Refreshes widths before reading; the result is NaN for a folded item, and for
            // example a width of 0.3 gives 30.
            this.EnsureSumCore();

            return this._widths[labelIndex] * 100;
        }

        #endregion GetPercentageValue        
    }

    /// <summary>
    /// An object passed in for label formatting on the "Others" item
    /// </summary>
    [DontHideAttribute]
    [DontObfuscate]
    public class OthersCategoryContext
    {
        /// <summary>
        /// Creates an instance of an OthersCategoryContext
        /// </summary>
        public OthersCategoryContext()
        {
        }
    }
}
