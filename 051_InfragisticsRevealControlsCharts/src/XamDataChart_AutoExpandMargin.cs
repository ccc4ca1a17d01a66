/*
 * Widens the chart's left and right Padding so the first and last axis labels fit inside the
 * control, and can rotate labels to 45 or 90 degrees when they would overlap.
 * PerformMarginAutoExpansion receives a label panel and the bounds of its first and last labels.
 * It may set a new angle, then measures how far those labels overshoot the chart edges. It
 * accumulates extra margins clamped to 0..AutoExpandMarginMaximumValue and applies them on top of
 * the padding captured on the first pass. The two Recalculate methods set reset flags and
 * re-render every axis; a reset lets a pass shrink margins as well as grow them.
 */
using Infragistics.Reveal;
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Charts
{
	public partial class XamDataChart
	{
		#region Fields
        /// <summary>
        /// Extra padding on each side beyond the captured original padding.
        /// PerformMarginAutoExpansion keeps each within 0..AutoExpandMarginMaximumValue.
        /// </summary>
        private double _extraMarginLeft = 0.0;
        private double _extraMarginRight = 0.0;
		#endregion //Fields
		#region Properties

        #region Props - AutoExpandMarginMaximumValue
        internal const string AutoExpandMarginMaximumValuePropertyName = "AutoExpandMarginMaximumValue";

        /// <summary>
        /// Upper bound, in Padding units, for each side's extra margin; default 60.
        /// </summary>
        public static readonly DependencyProperty AutoExpandMarginMaximumValueProperty =
            DependencyProperty.Register(AutoExpandMarginMaximumValuePropertyName, typeof(double),
            typeof(XamDataChart), new PropertyMetadata(60d,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    AutoExpandMarginMaximumValuePropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultNumber(60d)]
        [TreatAsDP]
        public double AutoExpandMarginMaximumValue
        {
            get { return (double)this.GetValue(AutoExpandMarginMaximumValueProperty); }
            set { this.SetValue(AutoExpandMarginMaximumValueProperty, value); }
        }
        #endregion //AutoExpandMarginMaximumValue

        #region Props - AutoExpandMarginExtraPadding
        internal const string AutoExpandMarginExtraPaddingPropertyName = "AutoExpandMarginExtraPadding";

        /// <summary>
        /// Added to every non-zero delta. A label 7 past the left edge with padding 2 gives a left
        /// delta of 9.
        /// </summary>
        public static readonly DependencyProperty AutoExpandMarginExtraPaddingProperty =
            DependencyProperty.Register(AutoExpandMarginExtraPaddingPropertyName, typeof(double),
            typeof(XamDataChart), new PropertyMetadata(DeviceUtils.ToPixelUnits(2d),
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    AutoExpandMarginExtraPaddingPropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultNumber(2d)]
        [TreatAsDP]
        public double AutoExpandMarginExtraPadding
        {
            get { return (double)this.GetValue(AutoExpandMarginExtraPaddingProperty); }
            set { this.SetValue(AutoExpandMarginExtraPaddingProperty, value); }
        }
        #endregion //AutoExpandMarginExtraPadding

        #region Props - ShouldSuppressAxisLabelTruncation
        internal const string ShouldSuppressAxisLabelTruncationPropertyName = "ShouldSuppressAxisLabelTruncation";

        public static readonly DependencyProperty ShouldSuppressAxisLabelTruncationProperty =
            DependencyProperty.Register(ShouldSuppressAxisLabelTruncationPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(false,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    ShouldSuppressAxisLabelTruncationPropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultBoolean(false)]
        public bool ShouldSuppressAxisLabelTruncation
        {
            get { return (bool)this.GetValue(ShouldSuppressAxisLabelTruncationProperty); }
            set { this.SetValue(ShouldSuppressAxisLabelTruncationProperty, value); }
        }
        #endregion //ShouldSuppressAxisLabelTruncation

        #region Props - ShouldAutoExpandMarginForInitialLabels
        internal const string ShouldAutoExpandMarginForInitialLabelsPropertyName = "ShouldAutoExpandMarginForInitialLabels";

        public static readonly DependencyProperty ShouldAutoExpandMarginForInitialLabelsProperty =
            DependencyProperty.Register(ShouldAutoExpandMarginForInitialLabelsPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(false,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    ShouldAutoExpandMarginForInitialLabelsPropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultBoolean(false)]
        public bool ShouldAutoExpandMarginForInitialLabels
        {
            get { return (bool)this.GetValue(ShouldAutoExpandMarginForInitialLabelsProperty); }
            set { this.SetValue(ShouldAutoExpandMarginForInitialLabelsProperty, value); }
        }
        #endregion //ShouldAutoExpandMarginForInitialLabels
        #region Props - ShouldConsiderAutoRotationForInitialLabels
        internal const string ShouldConsiderAutoRotationForInitialLabelsPropertyName = "ShouldConsiderAutoRotationForInitialLabels";

        public static readonly DependencyProperty ShouldConsiderAutoRotationForInitialLabelsProperty =
            DependencyProperty.Register(ShouldConsiderAutoRotationForInitialLabelsPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(false,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    ShouldConsiderAutoRotationForInitialLabelsPropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultBoolean(false)]
        public bool ShouldConsiderAutoRotationForInitialLabels
        {
            get { return (bool)this.GetValue(ShouldConsiderAutoRotationForInitialLabelsProperty); }
            set { this.SetValue(ShouldConsiderAutoRotationForInitialLabelsProperty, value); }
        }
        #endregion //ShouldConsiderAutoRotationForInitialLabels

        #region Props - SuppressAutoMarginAndAngleRecalculation
        internal const string SuppressAutoMarginAndAngleRecalculationPropertyName = "SuppressAutoMarginAndAngleRecalculation";

        /// <summary>
        /// Checked by OnContainerSizeChanged and OnActualWindowRectUpdated only.
        /// ReconsiderTruncationScenarios and direct calls to the Recalculate methods still run.
        /// </summary>
        public static readonly DependencyProperty SuppressAutoMarginAndAngleRecalculationProperty =
            DependencyProperty.Register(SuppressAutoMarginAndAngleRecalculationPropertyName, typeof(bool),
            typeof(XamDataChart), new PropertyMetadata(false,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    SuppressAutoMarginAndAngleRecalculationPropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultBoolean(false)]
        public bool SuppressAutoMarginAndAngleRecalculation
        {
            get { return (bool)this.GetValue(SuppressAutoMarginAndAngleRecalculationProperty); }
            set { this.SetValue(SuppressAutoMarginAndAngleRecalculationProperty, value); }
        }
        #endregion //SuppressAutoMarginAndAngleRecalculation

        #region Props - AutoMarginAndAngleUpdateMode
        internal const string AutoMarginAndAngleUpdateModePropertyName = "AutoMarginAndAngleUpdateMode";

        /// <summary>
        /// Defaults to None, which disables the resize and window-change triggers.
        /// SizeChangingAndZoom also reacts to changes in window width.
        /// </summary>
        public static readonly DependencyProperty AutoMarginAndAngleUpdateModeProperty =
            DependencyProperty.Register(AutoMarginAndAngleUpdateModePropertyName, typeof(AutoMarginsAndAngleUpdateMode),
            typeof(XamDataChart), new PropertyMetadata(AutoMarginsAndAngleUpdateMode.None,
            (sender, e) =>
            {
                // Raise the property changed event.
                ((XamDataChart)sender).RaisePropertyChanged(
                    AutoMarginAndAngleUpdateModePropertyName,
                    e.OldValue, e.NewValue);
            }));
        [WidgetDefaultString("none")]
        public AutoMarginsAndAngleUpdateMode AutoMarginAndAngleUpdateMode
        {
            get { return (AutoMarginsAndAngleUpdateMode)this.GetValue(AutoMarginAndAngleUpdateModeProperty); }
            set { this.SetValue(AutoMarginAndAngleUpdateModeProperty, value); }
        }
        #endregion //AutoMarginAndAngleUpdateMode

        #region Prop - IsMarginAutoExpanded
        /// <summary>
        /// Set once a pass gets past its early exits. FlushAutoChanges, the Recalculate methods and
        /// a failed coordinate mapping clear it.
        /// </summary>
        internal bool IsMarginAutoExpanded { get; set; }
        #endregion //IsMarginAutoExpanded
        #region Prop - MustResetAutoExpansion
        /// <summary>
        /// When set, the next pass may also shrink margins toward the labels through negative
        /// deltas. The pass clears it after reading it.
        /// </summary>
        internal bool MustResetAutoExpansion { get; set; }
        #endregion //MustResetAutoExpansion
        #region Prop - MustResetAutoAngle
        /// <summary>
        /// When set, the next pass on a rotatable panel computes a target angle and then clears it.
        /// </summary>
        internal bool MustResetAutoAngle { get; set; }
        #endregion //MustResetAutoAngle

        /// <summary>
        /// Expansion and rotation use the same pass, so either flag enables it.
        /// </summary>
        internal bool ActualShouldAutoExpandMarginForInitialLabels
        {
            get
            {
                return (this.ShouldAutoExpandMarginForInitialLabels || this.ShouldConsiderAutoRotationForInitialLabels);
            }
        }
        /// <summary>
        /// Truncation is suppressed when asked for directly, or when auto rotation is on and the
        /// update mode is not None.
        /// </summary>
        internal bool ActualShouldSuppressAxisLabelTruncation
        {
            get
            {
                return (this.ShouldSuppressAxisLabelTruncation ||
                    (this.MustConsiderAutoRotation && this.AutoMarginAndAngleUpdateMode != AutoMarginsAndAngleUpdateMode.None));
            }
        }

        internal override bool MustConsiderAutoRotation
		{
			get
			{
                return this.ShouldConsiderAutoRotationForInitialLabels;
            }
		}

        internal override bool MustConsiderAutoExpansion
        {
            get
            {
                return this.ShouldAutoExpandMarginForInitialLabels;
            }
        }


        protected internal override bool MustSuppressAxisLabelTruncation
		{
			get
			{
                return this.ActualShouldSuppressAxisLabelTruncation;
            }
		}
        #endregion //Properties
        #region Methods
        #region Refresh-Level

        /// <summary>
        /// Resets both expansion and angle, then re-renders every axis with labels invalidated.
        /// RecalculateAutoLabelsAngle does the same but leaves MustResetAutoExpansion alone, so
        /// margins only grow unless the angle actually changes.
        /// </summary>
        public void RecalculateMarginAutoExpansion()
        {
            this.IsMarginAutoExpanded = false;
            this.MustResetAutoExpansion = true;
            this.MustResetAutoAngle = true;
            for (int i = 0; i < this.Axes.Count; i++)
            {
                this.Axes[i].MustInvalidateLabels = true;
                this.Axes[i].RenderAxis();
            }
        }

        public void RecalculateAutoLabelsAngle()
        {
            this.IsMarginAutoExpanded = false;
            this.MustResetAutoAngle = true;
            for (int i = 0; i < this.Axes.Count; i++)
            {
                this.Axes[i].MustInvalidateLabels = true;
                this.Axes[i].RenderAxis();
            }
        }
#endregion //Refresh-Level

        /// <summary>
        /// Runs one expansion step for the given label panel. It returns early if the axis is
        /// missing, labels are still invalid or the viewport is empty. It also returns early if any
        /// label panel's extent was still settling, if the control has no size, or if the panel
        /// cannot be mapped into chart coordinates. firstBounds and lastBounds are panel-relative
        /// and are replaced by rotated bounds when an angle is involved.
        /// </summary>
        internal void PerformMarginAutoExpansion(AxisLabelPanelBase panel, Rect labelViewport,
            [SwiftMutableParameter] Rect firstBounds, [SwiftMutableParameter] Rect lastBounds)
        {
			if (panel.Axis == null)
			{
				return;
			}

            if (panel.Axis.MustInvalidateLabels || panel.Axis.ViewportRect.IsEmpty)
            {
                return;
            }

            // EnsureExtentSet runs on every axis. If any extent changes, the layout these bounds
            // came from is out of date, so the pass is abandoned.
            bool mustAbort = false;
            for (int i = 0; i < Axes.Count; i++)
            {
                double oldExtent = this.Axes[i].LabelPanel.Extent;
                this.Axes[i].LabelPanel.EnsureExtentSet();

                if (this.Axes[i].LabelPanel.Extent != oldExtent)
                {
                    mustAbort = true;
                }
            }

            if (mustAbort)
            {
                return;
            }

            // Original padding is captured once, on the first pass that gets this far. Later extra
            // margins are added to it instead of to the current Padding, so repeated passes do not
            // compound.
            if (double.IsNaN(this.origPaddingLeft))
            {
                this.origPaddingLeft = this.Padding.Left;
                this.origPaddingRight = this.Padding.Right;
            }

            if (this.ActualWidth == 0 || this.ActualHeight == 0)
            {
                // Ignore calls where we don't have any size,
                // all they do is reset paddings to zero.
                return;
            }

            // SELECT TARGET ANGLE
            bool angleStateInvalidated = false;
            double targetAngle = 0;
            if (panel.SupportsAutoRotation)
            {
                // The flag is copied before it is cleared below, so the branches after that still
                // know this was a reset pass.
                bool mustResetAutoAngle = this.MustResetAutoAngle;
                if (this.ShouldConsiderAutoRotationForInitialLabels &&
                    this.MustResetAutoAngle)
                {
                    targetAngle = this.ResolveTargetAutoAngle(panel, labelViewport, firstBounds, lastBounds);
                    this.MustResetAutoAngle = false;
                    if (panel.GetEffectiveAngle() != targetAngle)
                    {
                        // Inside this block mustResetAutoAngle is always true. So a zero target
                        // clears an existing override, and any other target that differs from the
                        // effective angle becomes the override. Each change also requests an
                        // expansion reset, so margins are worked out again for the new angle.
                        if (targetAngle == 0 && panel.Axis.HasAngleOverride)
                        {
                            if (mustResetAutoAngle)
                            {
                                this.MustResetAutoExpansion = true;
                                panel.Axis.ResetAngleOverride();
                                angleStateInvalidated = true;
                            }
                        }
                        else if (targetAngle > panel.GetEffectiveAngle() || 
                            mustResetAutoAngle)
                        {
                            this.MustResetAutoExpansion = true;
                            panel.Axis.SetAngleOverride(targetAngle);
                            angleStateInvalidated = true;
                        }
                    }
                }
            }

            // Records whether this pass changed the angle. FlushAutoChanges runs for such a change
            // even when margins stay put.
            this.AngleJustAltered = angleStateInvalidated;
            // When any angle is in play, both bounds are replaced by the rotated box of the
            // largest untruncated label anchored at each label. The overshoot is then measured for
            // the widest label at the final angle.
            if (panel.GetEffectiveAngle() != 0 || targetAngle != 0 ||
                angleStateInvalidated)
            {
                double angle = panel.GetEffectiveAngle();
                double firstCenterX = firstBounds.Left + firstBounds.Width / 2;
                double lastCenterX = lastBounds.Left + lastBounds.Width / 2;
                // With UseRotation the anchor is the label's left edge instead of its centre.
                if (panel.UseRotation)
                {
                    firstCenterX = firstBounds.Left;
                    lastCenterX = lastBounds.Left;
                }
                // At angle 0 the box is shifted left by half its width so it is centred on the
                // anchor. Centre 100 with a widest label of 40 spans 80 to 120.
                if (angle == 0)
                {
                    // Center the bounds for zero angle.
                    firstCenterX -= panel.LargestUntruncatedBounds.Width / 2;
                    lastCenterX -= panel.LargestUntruncatedBounds.Width / 2;
                }
                Rect rotatedBoundsFirst = panel.GetRotatedLabelBounds(
                    new Rect(firstCenterX, firstBounds.Top,
                    panel.LargestUntruncatedBounds.Width, panel.LargestUntruncatedBounds.Height), angle);
                Rect rotatedBoundsLast = panel.GetRotatedLabelBounds(
                    new Rect(lastCenterX, lastBounds.Top,
                    panel.LargestUntruncatedBounds.Width, panel.LargestUntruncatedBounds.Height), angle);

                firstBounds = rotatedBoundsFirst;
                lastBounds = rotatedBoundsLast;
            }

            // A pending reset is consumed here, so only this pass may shrink margins.
            bool wasReset = false;
            if (this.MustResetAutoExpansion)
            {
                this.MustResetAutoExpansion = false;
                wasReset = true;
            }

            this.IsMarginAutoExpanded = true;

            double deltaLeft = 0;
            double deltaRight = 0;

			double chartOffsetX = 0d;

			// The panel's origin is mapped into chart coordinates to turn panel-relative label
			// edges into chart-relative ones. If TransformToVisual throws, as it does when the two
			// elements share no visual ancestor, the pass is dropped and IsMarginAutoExpanded is
			// cleared.
			try
			{
				// Move the panel value to the coordinate space of the chart.
				//
				// Well, this is a kludge but would work in most / usual scenarios,
				// unless someone is transforming the chart with non-pixel default coordinates.
				chartOffsetX = panel.TransformToVisual(this).Transform(new Point(chartOffsetX, 0)).X;
			}
			catch (Exception ex)
			{
				this.IsMarginAutoExpanded = false;
				return;
			}

			double corrFirstLabelLeft = firstBounds.Left + chartOffsetX;
            double corrLastLabelRight = lastBounds.Right + chartOffsetX;

            double chartRight = 0;
                chartRight = this.ActualWidth;
            // Growth: a label left of 0 or right of ActualWidth adds its overshoot plus
            // AutoExpandMarginExtraPadding. A chart 400 wide with the last label ending at 415 and
            // padding 2 gives deltaRight 17.
            if (corrFirstLabelLeft < 0)
            {
                deltaLeft = -corrFirstLabelLeft;
                deltaLeft += this.AutoExpandMarginExtraPadding;
            }
            if (corrLastLabelRight > chartRight)
            {
                deltaRight = corrLastLabelRight - chartRight;
                deltaRight += this.AutoExpandMarginExtraPadding;
            }

            // On a reset pass, a label inside an edge gives a negative delta that pulls the margin
            // back toward it, still keeping the extra padding. A first label starting at 30 with
            // padding 2 gives deltaLeft -28. A label exactly at an edge gives no delta.
            if (wasReset)
            {
                if (corrFirstLabelLeft > 0)
                {
                    deltaLeft = -corrFirstLabelLeft;
                    deltaLeft += this.AutoExpandMarginExtraPadding;
                }
                if (corrLastLabelRight < chartRight)
                {
                    deltaRight = -(chartRight - corrLastLabelRight);
                    deltaRight += this.AutoExpandMarginExtraPadding;
                }
            }

            bool deltaJustAltered = false;
            bool mustStop = false;

            // Deltas accumulate into the extra margins, and each side is then clamped to
            // 0..AutoExpandMarginMaximumValue. For example, 50 plus 17 becomes 60. Hitting either
            // bound sets mustStop.
            if (deltaLeft != 0 || deltaRight != 0)
            {
                deltaJustAltered = true;
                this._extraMarginLeft += deltaLeft;
                this._extraMarginRight += deltaRight;

                if (this._extraMarginLeft > this.AutoExpandMarginMaximumValue)
                {
                    this._extraMarginLeft = this.AutoExpandMarginMaximumValue;
                    mustStop = true;
                }
                if (this._extraMarginRight > this.AutoExpandMarginMaximumValue)
                {
                    this._extraMarginRight = this.AutoExpandMarginMaximumValue;
                    mustStop = true;
                }

                if (this._extraMarginLeft < 0)
                {
                    this._extraMarginLeft = 0;
                    mustStop = true;
                }
                if (this._extraMarginRight < 0)
                {
                    this._extraMarginRight = 0;
                    mustStop = true;
                }
	
			}
            else
            {
                // This might be a "regular" angle change.
                if (this.AngleJustAltered)
                {
                    this.FlushAutoChanges();
                }

                // No margin change means Padding is left as it is.
                return;
            }

            // Padding is rebuilt from the captured original padding plus the extra margins; top
            // and bottom are kept.
            this.Padding = new System.Windows.Thickness(this.origPaddingLeft + this._extraMarginLeft, this.Padding.Top,
                this.origPaddingRight + this._extraMarginRight, this.Padding.Bottom);
            
			// Resolve flags
            this.MarginsJustAltered = deltaJustAltered;

            // When a clamp was hit, changes are flushed only on a reset pass. Otherwise they are
            // flushed whenever the margins or the angle moved.
            if (mustStop)
            {
                if (wasReset)
                {
                    if (this.MarginsJustAltered || this.AngleJustAltered)
                    {
                        this.FlushAutoChanges();
                    }
                }

                return;
            }
            else
            {
                if (this.MarginsJustAltered || this.AngleJustAltered)
                {
                    this.FlushAutoChanges();
                }
            }
        }

        /// <summary>
        /// Picks 0, 45 or 90 through GetCandidateAngle. A candidate at or above the current
        /// effective angle is returned directly. A lower candidate is accepted only if it still
        /// holds once the padding it needs is applied. The method builds that trial padding, scales
        /// the label spacing by the new content width over the old, and asks GetCandidateAngle
        /// again. If the answer differs, it keeps the effective angle.
        /// </summary>
        private double ResolveTargetAutoAngle(AxisLabelPanelBase panel, Rect labelViewport,
            Rect firstBounds, Rect lastBounds)
        {
            double candidateAngle = this.GetCandidateAngle(-1.0, panel, 
                labelViewport, firstBounds, lastBounds);
            double effectiveAngle = panel.GetEffectiveAngle();

            if (candidateAngle < effectiveAngle)
            {
                double firstCenterX = firstBounds.Left + firstBounds.Width / 2;
                double lastCenterX = lastBounds.Left + lastBounds.Width / 2;
                if (panel.UseRotation)
                {
                    firstCenterX = firstBounds.Left;
                    lastCenterX = lastBounds.Left;
                }

                Rect rotatedLabelBoundsLargerFirst = panel.GetRotatedLabelBounds(new Rect(firstCenterX,
                    firstBounds.Top, panel.LargestUntruncatedBounds.Width,
                    panel.LargestUntruncatedBounds.Height), candidateAngle);
                Rect rotatedLabelBoundsLargerLast = panel.GetRotatedLabelBounds(new Rect(lastCenterX,
                    lastBounds.Top, panel.LargestUntruncatedBounds.Width,
                    panel.LargestUntruncatedBounds.Height), candidateAngle);

                // At zero the candidate box is centred on the anchor instead of rotated, as in
                // PerformMarginAutoExpansion.
                if (candidateAngle == 0)
                {
                    rotatedLabelBoundsLargerFirst = new Rect(firstCenterX - panel.LargestUntruncatedBounds.Width / 2,
                        firstBounds.Top, panel.LargestUntruncatedBounds.Width,
                        panel.LargestUntruncatedBounds.Height);
                    rotatedLabelBoundsLargerLast = new Rect(lastCenterX - panel.LargestUntruncatedBounds.Width / 2,
                        lastBounds.Top, panel.LargestUntruncatedBounds.Width,
                        panel.LargestUntruncatedBounds.Height);
                }

                Rect rotatedLabelBoundsSmallerFirst = panel.GetRotatedLabelBounds(new Rect(firstCenterX,
                    firstBounds.Top, panel.LargestUntruncatedBounds.Width,
                    panel.LargestUntruncatedBounds.Height), effectiveAngle);
                Rect rotatedLabelBoundsSmallerLast = panel.GetRotatedLabelBounds(new Rect(lastCenterX,
                    lastBounds.Top, panel.LargestUntruncatedBounds.Width,
                    panel.LargestUntruncatedBounds.Height), effectiveAngle);


                double leftFirst = rotatedLabelBoundsLargerFirst.Left;
                double rightLast = rotatedLabelBoundsLargerLast.Right;

                double chartOffsetX = 0d;

                try
                {
                    // Move the panel value to the coordinate space of the chart.
                    //
                    // Well, this is a kludge but would work in most / usual scenarios,
                    // unless someone is transforming the chart with non-pixel default coordinates.
                    Point transformedPanelOffset = panel.TransformToVisual(this).Transform(new Point(chartOffsetX, 0));

                    chartOffsetX = transformedPanelOffset.X;
                }
                catch (Exception ex)
                {
                    // If the panel cannot be mapped into the chart, the current angle is kept.
                    return effectiveAngle;
                }

                double corrFirstLabelLeft = leftFirst + chartOffsetX;
                double corrLastLabelRight = rightLast + chartOffsetX;



                double chartRight = 0;
                    chartRight = this.ActualWidth;

                double deltaLeft = 0;
                double deltaRight = 0;

                if (corrFirstLabelLeft < 0)
                {
                    deltaLeft = -corrFirstLabelLeft;
                    deltaLeft += this.AutoExpandMarginExtraPadding;
                }

                if (corrLastLabelRight > chartRight)
                {
                    deltaRight = corrLastLabelRight - chartRight;
                    deltaRight += this.AutoExpandMarginExtraPadding;
                }

                // Either pending reset flag allows shrinking here, not only
                // MustResetAutoExpansion.
                bool wasReset = false;
                if (this.MustResetAutoExpansion ||
                    this.MustResetAutoAngle)
                {
                    wasReset = true;
                }

                if (wasReset)
                {
                    if (corrFirstLabelLeft > 0)
                    {
                        deltaLeft = -corrFirstLabelLeft;
                        deltaLeft += this.AutoExpandMarginExtraPadding;
                    }
                    if (corrLastLabelRight < chartRight)
                    {
                        deltaRight = -(chartRight - corrLastLabelRight);
                        deltaRight += this.AutoExpandMarginExtraPadding;
                    }
                }






                // These are trial values only; _extraMarginLeft and _extraMarginRight are not
                // changed here. Clamping matches PerformMarginAutoExpansion.
                double extraMarginLeft = 0;
                double extraMarginRight = 0;
                if (deltaLeft != 0 || deltaRight != 0)
                {
                    extraMarginLeft = this._extraMarginLeft + deltaLeft;
                    extraMarginRight = this._extraMarginRight + deltaRight;

                    if (extraMarginLeft > this.AutoExpandMarginMaximumValue)
                    {
                        extraMarginLeft = this.AutoExpandMarginMaximumValue;                       
                    }
                    if (extraMarginRight > this.AutoExpandMarginMaximumValue)
                    {
                        extraMarginRight = this.AutoExpandMarginMaximumValue;
                    }

                    if (extraMarginLeft < 0)
                    {
                        extraMarginLeft = 0;                        
                    }
                    if (extraMarginRight < 0)
                    {
                        extraMarginRight = 0;
                    }
                }

                // Calculate the resulting left paddings
                Thickness resultPadding = new System.Windows.Thickness(this.origPaddingLeft + extraMarginLeft, this.Padding.Top,
                    this.origPaddingRight + extraMarginRight, this.Padding.Bottom);


                // We know at this point what the longer labels are and what paddings we will need.
                // Next step is to calculate the rotated labels size, apply it to the panel and try to fit it in.
                // If it fits, we accept this angle as a valid answer.

                double marginActualWidthDifference = (resultPadding.Left - this.Padding.Left) + (resultPadding.Right - this.Padding.Right);

                // The content width shrinks by the trial padding growth, and the label spacing is
                // scaled by the same ratio. Content 500 with growth 20 gives newWidth 480, ratio
                // 0.96, and a spacing of 60 becomes 57.6.
                Rect viewportContent = panel.Axis.GetContentViewport();

                double wWidth = viewportContent.Width;
                double newWidth = wWidth - marginActualWidthDifference;

                double ratio = newWidth / wWidth;
                double axisTargetSpan = panel.GetLabelPositionSpan() * ratio;

                double candidateAngle2 = this.GetCandidateAngle(axisTargetSpan, panel,
                    labelViewport, firstBounds, lastBounds);

                if (candidateAngle2 == candidateAngle)
                {                    
                    // Candidate angle was valid for the new available panel size.
                    return candidateAngle;
                }
                else
                {
                    // Candidate angle was NOT valid for the new available panel size, we need to continue to use the old size.
                    return effectiveAngle;
                }
            }

            return candidateAngle;
        }

        /// <summary>
        /// Returns 0 when the widest untruncated label is narrower than the spacing between label
        /// positions; equal width counts as too wide. A positive spanOverride replaces the spacing.
        /// Otherwise one copy of that label is placed at 0 and a neighbour one span to the right,
        /// and both are rotated 45 degrees. If any corner of the first lies inside the neighbour's
        /// rotated polygon they still overlap and 90 is returned, else 45. Width 80 with span 60
        /// needs rotation; width 50 gives 0.
        /// </summary>
        private double GetCandidateAngle(double spanOverride, AxisLabelPanelBase panel,
            Rect labelViewport, Rect firstBounds, Rect lastBounds)
        {
            Rect largerLabelBounds = panel.LargestUntruncatedBounds;

            double span = panel.GetLabelPositionSpan();
            if (spanOverride > 0)
            {
                span = spanOverride;
            }

            bool mustRotate = !( largerLabelBounds.Width < span );

            if (!mustRotate)
            {
                return 0;
            }

            double candidateAngle = 45;
            Rect simulatedLabelBounds = new Rect(0, largerLabelBounds.Top,
                largerLabelBounds.Width, largerLabelBounds.Height);

            Rect simulatedLabelBoundsNeighbour = new Rect(span, largerLabelBounds.Top,
                largerLabelBounds.Width, largerLabelBounds.Height);

            System.Windows.Point[] pointsBounds = panel.GetRotatedLabelBoundsPoints(
                simulatedLabelBounds, candidateAngle);

            System.Windows.Point[] pointsNeighbour = panel.GetRotatedLabelBoundsPoints(
                simulatedLabelBoundsNeighbour, candidateAngle);

            bool fits = true;
            for (int i = 0; i < pointsBounds.Length; i++)
            {
                bool isInside = Reveal.PolygonUtil.PolygonArrayContainsPoint(pointsNeighbour, pointsBounds[i]);
                if (isInside)
                {
                    fits = false;
                    break;
                }
            }

            if (!fits)
            {
                candidateAngle = 90;
            }

            return candidateAngle;
        }

        /// <summary>
        /// Invalidates and re-renders every axis, flushes, clears IsMarginAutoExpanded, then
        /// repeats the render and flush once more.
        /// </summary>
        private void FlushAutoChanges()
        {
            for (int i = 0; i < this.Axes.Count; i++)
            {
                this.Axes[i].MustInvalidateLabels = true;
                this.Axes[i].RenderAxis(false);
            }

            this.FlushInternal(true, false, false);

            this.IsMarginAutoExpanded = false;

            // Need to re-layout the labels once more, otherwise they'll be
            // rendered with the truncated strings.
            for (int i = 0; i < this.Axes.Count; i++)
            {
                this.Axes[i].MustInvalidateLabels = true;
                this.Axes[i].RenderAxis(false);
            }

            this.FlushInternal(true, false, false);
        }
        #endregion // Methods
    }
}
