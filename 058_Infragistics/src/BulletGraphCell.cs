/*
 * Draws one row of a bullet graph: a text label on top and an RPBulletGauge below it. SetItem
 * gives the gauge its range, band color, number format and value. The owning visualization calls
 * SetItem after it assigns Data, which must hold a BulletGraphData. SizeChanged splits the cell
 * height between the label and the gauge and stores the gauge's position, which
 * GetBulletValuePoint later uses to anchor a tooltip. Clicks on the gauge go to the base
 * HandleClick.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Controls;

namespace Infragistics
{
    public class BulletGraphCell : CPGridViewCellBase
    {
        private BulletGraphData _item;
        private CPLabel _label;

        private int _bandColor;

        private double _bandIndicatorWidth;
        private double _bulletHeight;
        private double _bulletY;
        private RPBulletGauge _bulletGauge;

        public BulletGraphCell(string contextId, string identifier, bool skipRender) : base(contextId, identifier)
        {
            // Clicks on the gauge are passed with their coordinates to the base HandleClick.
            // SkipRender is copied from the visualization that creates the cell.
            _bulletGauge = new RPBulletGauge(ContextId);
            _bulletGauge.AddViewClicked((x, y) => HandleClick(x, y));
            _bulletGauge.SkipRender = skipRender;
            AddSubview(_bulletGauge);

            _label = new CPLabel(ContextId);
            AddSubview(_label);
            _bandIndicatorWidth = BulletGraphVisualization.BAND_INDICATOR_WIDTH;
        }

        public void SetItem(MinMaxRange range, GaugeVisualizationSettings settings, DashboardTheme theme, NumberFormattingSpec formattingSpec, bool animate)
        {
            // Data must already hold a BulletGraphData; the cast throws if it holds any other
            // type.
            _item = (BulletGraphData)Data;

            _label.SetText(_item.DisplayValue);
            _label.SetTextColor(ColorUtility.ConvertToNative(theme.ForegroundColor));
            _label.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);

            // The band color is applied only when a band is found for the value and it resolves to
            // a set color. Otherwise ValueColor keeps whatever it held before.
            var band = DataTableResultHelper.FindBandInNativeBandList(settings.GaugeBands, _item.Value, range);
            if (band != null)
            {
                _bandColor = VisualizationHelper.ResolveBandColor(band.Color, theme);

                if (_bandColor != UIUtility.NOT_SET)
                {
                    _bulletGauge.ValueColor = ColorUtility.ConvertToNative(_bandColor);
                }
            }

            _bulletGauge.FontName = NativeUIUtility.Utility().ResolveNativeDrawingFont(CurrentTheme.RegularFontName);
            _bulletGauge.NonValueColor = ColorUtility.ConvertToNative(theme.CFNoneColor);
            _bulletGauge.BandColor = ColorUtility.ConvertToNative(theme.WidgetBackgroundColor);
            _bulletGauge.BandWidth = (int)BulletGraphVisualization.BAND_INDICATOR_WIDTH;

            _bulletGauge.Min = range.Min;
            _bulletGauge.Max = range.Max;
            // Value is reset to 0 here, so UpdateValueOnItem sets the real value starting from
            // zero, whether it animates or not.
            _bulletGauge.Value = 0;
            _bulletGauge.TargetValue = _item.TargetValue;

            _bulletGauge.ValueFormatCurrencySymbol = formattingSpec.CurrencySymbol;
            _bulletGauge.ValueFormatFractionDigits = (int)formattingSpec.DecimalDigits;
            _bulletGauge.ValueFormatNegativeMode = formattingSpec.NegativeFormat == DashboardNegativeFormatType.Parentheses ? FormatSettingsNegativeNumberMode.Parentheses : FormatSettingsNegativeNumberMode.Minus;
            _bulletGauge.ValueFormatShowGroupingSeparator = formattingSpec.ShowGroupingSeparator;
            _bulletGauge.ValueFormatType = VisualizationHelper.ResolveFormattingType(formattingSpec.FormatType);
            _bulletGauge.ValueFormatMKFormatting = formattingSpec.MKFormat;

            // Band start values reach the gauge only when there are at least three bands. The
            // start of band 1 goes to FirstBandValue and the start of band 0 goes to
            // SecondBandValue, each resolved against the full range.
            if (settings.GaugeBands != null && settings.GaugeBands.Count > 2)
            {
                var firstBand = DataTableResultHelper.ResolveRangeForBand(settings.GaugeBands[0], range, range);
                var secondBand = DataTableResultHelper.ResolveRangeForBand(settings.GaugeBands[1], range, range);
                _bulletGauge.FirstBandValue = secondBand.Min;
                _bulletGauge.SecondBandValue = firstBand.Min;
            }

            UpdateValueOnItem(animate);
        }

        private void UpdateValueOnItem(bool canAnimate)
        {
            // An animation already in progress is not restarted. In that case the value is set
            // directly and redrawn without animation.
            if (canAnimate && !_bulletGauge.IsAnimating())
            {
                _bulletGauge.Animate(new ExecutionBlock(() => {
                    _bulletGauge.Value = _item.Value;
                }), BaseVisualization.ANIMATION_DURATION);
            }
            else
            {
                _bulletGauge.Value = _item.Value;
                _bulletGauge.Update(false);
            }
        }

        public override void OnDetached()
        {
            base.OnDetached();
            // Detaching drops the gauge back to 0, so the next SetItem starts from an empty bar.
            _bulletGauge.Value = 0;
            _bulletGauge.Update(false);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            _label.CalculateSizeToFit();
            // The height of the cell is calculated so that
            // the text is properly spaced and is also readable
            double yPaddingForLabel = h * 0.1;
            double labelHeight = _label.GetCalculatedHeight();

            // Example: h = 60 with a label 16 high gives a top padding of 6, a bullet Y of 22 and
            // a bullet height of 38. The gauge leaves ScrollbarPadding free on the right.
            this._bulletY = yPaddingForLabel + labelHeight;
            this._bulletHeight = h - this._bulletY;

            double padding = CurrentTheme.ScrollbarPadding;
            MeasureView(_label, 0, yPaddingForLabel, _label.GetCalculatedWidth(), labelHeight);
            MeasureView(_bulletGauge, 0, _bulletY, w - padding, _bulletHeight);
        }

        public NativePoint GetBulletValuePoint()
        {
            // X comes from the gauge's value position, which matches cell coordinates because the
            // gauge sits at x 0. Y is the vertical middle of the gauge area, so the point is only
            // meaningful after SizeChanged has run.
            return new NativePoint((float)_bulletGauge.GetValueX(), (int)(_bulletY + (_bulletHeight / 2)));
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            return true;
        }
    }
}
