/*
 * Grid cells that each show one data item as a text label above a horizontal gauge, which is
 * either a bullet graph or a linear gauge. MultiGaugeCellBase builds the gauge through the
 * abstract CreateGauge in its constructor and adds it and the label as subviews. SetItem reads the
 * cell's Data as BulletGraphData and sets the label. It then normalizes the range and drives the
 * subclass hooks in a fixed order: SetGaugeValues for bounds, SetGaugeRanges for three coloured
 * bands, then UpdateGaugeValue for the item's value. SizeChanged lays the label out above the
 * gauge and then calls MeasureGauge. When a cell is detached, its gauge is dropped to zero without
 * a transition.
 */
using System.Linq;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    /// <summary>
    /// Bullet-graph cell; unlike the linear cell, it also shows the item's target value.
    /// </summary>
    public class MultiGaugeBulletGraphCell : MultiGaugeCellBase
    {
        private RVBulletGraph _bulletGraph;

        public MultiGaugeBulletGraphCell(string contextId, string identifier, DashboardTheme theme, FormattingSpec formatting)
            : base(contextId, identifier, theme, formatting)
        {
        }

        /// <summary>
        /// Runs from the base constructor before this class's constructor body, so _bulletGraph is
        /// assigned here. The gauge is given the formatting and theme passed into the cell.
        /// </summary>
        protected override CPViewBase CreateGauge(DashboardTheme theme, FormattingSpec formatting)
        {
            _bulletGraph = new RVBulletGraph(ContextId);
            _bulletGraph.SetFormattingSpec(formatting);
            _bulletGraph.Theme = theme;

            return _bulletGraph;
        }

        protected override void AttachedGauge()
        {
        }

        protected override void DetachedGauge()
        {
            // The transition duration is set to zero first, so dropping the value to 0 happens at
            // once.
            _bulletGraph.SetTransitionDuration(0);
            _bulletGraph.SetValue(0);
        }

        protected override void MeasureGauge(double w, double h, double scrollbarPadding)
        {
            // Zero times any density is zero, so the gauge starts at x = 0 and spans the width
            // minus the scrollbar padding.
            double _temp = (int)(0.0f * NativeUtility.Utility().GetScreenDensity());
            MeasureView(_bulletGraph, _temp, _gaugeY, w - scrollbarPadding - _temp, _gaugeHeight);
        }

        protected override void SetGaugeValues(MinMaxRange range)
        {
            _bulletGraph.SetMinimumValue(range.Min);
            _bulletGraph.SetMaximumValue(range.Max);
            // The value is reset to 0 here. UpdateGaugeValue, which SetItem calls afterwards, then
            // sets the real value.
            _bulletGraph.SetValue(0);
            // SetItem has already raised the maximum above this target when the target exceeded
            // it.
            _bulletGraph.SetTargetValue(_item.TargetValue);
            // Labels fall every quarter of the span, e.g. 0 to 100 gives an interval of 25.
            _bulletGraph.SetLabelInterval((range.Max - range.Min) / 4);
        }

        protected override void SetGaugeRanges(MinMaxRange highRange, int highColor, MinMaxRange middleRange, int middleColor, MinMaxRange lowRange, int lowColor)
        {
            _bulletGraph.SetRanges(highRange, highColor, middleRange, middleColor, lowRange, lowColor);
        }

        protected override void UpdateGaugeValue(bool canAnimate)
        {
            // With animation off the duration is 0; otherwise ANIMATION_DURATION is scaled by 1000
            // and truncated to an int.
            _bulletGraph.SetTransitionDuration(!canAnimate ? 0 : (int)(BaseVisualization.ANIMATION_DURATION * 1000.0f));
            _bulletGraph.SetValue(_item.Value);
            // The highlight is enabled only when the item carries a highlighted value, and only
            // then is that value passed on.
            _bulletGraph.SetEnableHighlight(_item.HasHighlightedValue);

            if (_item.HasHighlightedValue)
            {
                _bulletGraph.SetHighlightValue(_item.HighlightedValue);
            }
        }
    }

    /// <summary>
    /// Linear-gauge cell; it mirrors the bullet-graph cell but sets no target value.
    /// </summary>
    public class MultiGaugeLinearGaugeCell : MultiGaugeCellBase
    {
        private RVLinearGauge _linearGauge;

        public MultiGaugeLinearGaugeCell(string contextId, string identifier, DashboardTheme theme, FormattingSpec formatting)
            : base(contextId, identifier, theme, formatting)
        {
        }

        /// <summary>
        /// Called from the base constructor; it assigns _linearGauge and applies the given
        /// formatting and theme.
        /// </summary>
        protected override CPViewBase CreateGauge(DashboardTheme theme, FormattingSpec formatting)
        {
            _linearGauge = new RVLinearGauge(ContextId);
            _linearGauge.SetFormattingSpec(formatting);
            _linearGauge.Theme = theme;

            return _linearGauge;
        }

        protected override void AttachedGauge()
        {
        }

        protected override void DetachedGauge()
        {
            // Zeroing the duration first makes the reset to 0 immediate.
            _linearGauge.SetTransitionDuration(0);
            _linearGauge.SetValue(0);
        }

        protected override void MeasureGauge(double w, double h, double scrollbarPadding)
        {
            // Always a zero offset, so the gauge spans the width minus the scrollbar padding.
            double _temp = (int)(0.0f * NativeUtility.Utility().GetScreenDensity());
            MeasureView(_linearGauge, _temp, _gaugeY, w - scrollbarPadding - _temp, _gaugeHeight);
        }

        protected override void SetGaugeValues(MinMaxRange range)
        {
            _linearGauge.SetMinimumValue(range.Min);
            _linearGauge.SetMaximumValue(range.Max);
            _linearGauge.SetValue(0);
            // Label interval is a quarter of the span, e.g. 20 to 60 gives 10.
            _linearGauge.SetLabelInterval((range.Max - range.Min) / 4);
        }

        protected override void SetGaugeRanges(MinMaxRange highRange, int highColor, MinMaxRange middleRange, int middleColor, MinMaxRange lowRange, int lowColor)
        {
            _linearGauge.SetRanges(highRange, highColor, middleRange, middleColor, lowRange, lowColor);
        }

        protected override void UpdateGaugeValue(bool canAnimate)
        {
            // No transition when animation is off; otherwise ANIMATION_DURATION × 1000, truncated.
            _linearGauge.SetTransitionDuration(!canAnimate ? 0 : (int)(BaseVisualization.ANIMATION_DURATION * 1000.0f));
            _linearGauge.SetValue(_item.Value);
            _linearGauge.SetEnableHighlight(_item.HasHighlightedValue);

            if (_item.HasHighlightedValue)
            {
                _linearGauge.SetHighlightValue(_item.HighlightedValue);
            }
        }
    }

    /// <summary>
    /// Base cell that owns the label, the gauge and the layout, and sequences the subclass hooks.
    /// </summary>
    public abstract class MultiGaugeCellBase : CPGridViewCellBase
    {
        /// <summary>
        /// _gaugeHeight and _gaugeY are computed in SizeChanged and read by MeasureGauge and
        /// GetValuePoint, so both hold their values from the last resize.
        /// </summary>
        protected double _gaugeHeight;
        protected double _gaugeY;
        protected double _labelHeight;
        protected double _labelX;
        /// <summary>
        /// Set from Data in SetItem and read by subclasses in SetGaugeValues and UpdateGaugeValue,
        /// so those hooks rely on SetItem having run first.
        /// </summary>
        protected BulletGraphData _item;

        private CPLabel _label;
        private CPView _interceptView;
        private CPViewBase _gauge;

        public MultiGaugeCellBase(string contextId, string identifier, DashboardTheme theme, FormattingSpec formatting)
            : base(contextId, identifier)
        {
            // The gauge is added as a subview before the label.
            _gauge = CreateGauge(theme, formatting);

            this.AddSubview(_gauge);

            _label = new CPLabel(ContextId);

            this.AddSubview(_label);
        }

        protected abstract CPViewBase CreateGauge(DashboardTheme theme, FormattingSpec formatting);

        protected abstract void AttachedGauge();

        protected abstract void DetachedGauge();

        protected abstract void MeasureGauge(double w, double h, double scrollbarPadding);

        protected abstract void SetGaugeRanges(MinMaxRange highRange, int highColor, MinMaxRange middleRange, int middleColor, MinMaxRange lowRange, int lowColor);

        protected abstract void SetGaugeValues(MinMaxRange range);

        protected abstract void UpdateGaugeValue(bool canAnimate);

        /// <summary>
        /// Returns the horizontal centre of the cell at the vertical middle of the gauge area.
        /// Example: width 300, _gaugeY 20 and _gaugeHeight 40 give (150, 40).
        /// </summary>
        public NativePoint GetValuePoint()
        {
            NativePoint _point = new NativePoint(0.0f, 0.0f);
            _point.X = (float)(CurrentWidth / 2);
            _point.Y = (float)(_gaugeY + _gaugeHeight / 2);
            return new NativePoint(_point.X, _point.Y);
        }

        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            // Every pointer-down is reported as handled, wherever it lands in the cell.
            return true;
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        public override void OnAttached()
        {
            base.OnAttached();
            AttachedGauge();
        }

        public override void OnDetached()
        {
            base.OnDetached();
            DetachedGauge();
        }

        public void SetItem(MinMaxRange range, GaugeVisualizationSettings settings, DashboardTheme theme, FormattingSpec formattingSpec, bool animate)
        {
            // The cell's Data must be a BulletGraphData, because this cast throws for any other
            // type.
            _item = (BulletGraphData)Data;

            string displayValue = _item.DisplayValue;
            // Blank display values become a single space, so the label never gets empty text.
            string displayText = CPStringUtility.IsBlank(displayValue) ? " " : displayValue;

            _label.SetText(displayText);
            _label.SetTextColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
            _label.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

            double max = range.Max;
            double min = range.Min;

            // A zero-width range is widened by one, e.g. min = max = 3 gives max 4.
            max = (min == max) ? min + 1 : max;
            range.Max = max;

            // A target above the maximum lifts the maximum to target + 1, e.g. target 120 with max
            // 100 gives 121.
            if (_item.TargetValue > range.Max)
            {
                range.Max = _item.TargetValue + 1;
            }

            SetGaugeValues(range);

            // Exactly bands 0, 1 and 2 are read as high, middle and low, so GaugeBands must hold
            // at least three entries. Each band's range is resolved against the normalized range.
            MinMaxRange highRange = DataTableResultHelper.ResolveRangeForBand(settings.GaugeBands[0], range, range);
            int highColor = VisualizationHelper.ResolveBandColor(settings.GaugeBands[0].Color, theme);

            MinMaxRange middleRange = DataTableResultHelper.ResolveRangeForBand(settings.GaugeBands[1], range, range);
            int middleColor = VisualizationHelper.ResolveBandColor(settings.GaugeBands[1].Color, theme);

            MinMaxRange lowRange = DataTableResultHelper.ResolveRangeForBand(settings.GaugeBands[2], range, range);
            int lowColor = VisualizationHelper.ResolveBandColor(settings.GaugeBands[2].Color, theme);

            SetGaugeRanges(highRange, highColor, middleRange, middleColor, lowRange, lowColor);

            // Runs last, after the bounds and bands are in place.
            UpdateValueOnItem(animate);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            _label.CalculateSizeToFit();

            // Layout example: h = 100 with a 20-high label gives a 2-unit gap, _gaugeY 22 and
            // _gaugeHeight 78.
            double gaugeHeightPct = (double)h * .02;
            _labelHeight = _label.GetCalculatedHeight();
            _gaugeY = gaugeHeightPct + _labelHeight;
            _gaugeHeight = h - _gaugeY;

            // With the numbers above, labelY = 22 − 20 + 2 + Densify(5), which places the label
            // just below the top gap.
            double labelY = _gaugeY - _labelHeight + gaugeHeightPct + NativeUIUtility.Utility().Densify(5);
            double scrollbarPadding = CurrentTheme.ScrollbarPadding;
            // The label is inset 8 units scaled by screen density, truncated to an int, and keeps
            // its natural width.
            _labelX = (int)(8.0f * NativeUtility.Utility().GetScreenDensity());

            MeasureView(_label, _labelX, labelY, _label.GetCalculatedWidth(), _labelHeight);

            MeasureGauge(w, h, scrollbarPadding);
        }

        private void UpdateValueOnItem(bool canAnimate)
        {
            UpdateGaugeValue(canAnimate);
        }
    }
}
