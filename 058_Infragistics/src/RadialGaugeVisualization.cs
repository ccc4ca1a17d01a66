/*
 * Shows a single value on a radial gauge between a minimum and a maximum drawn from the data and
 * the configured bounds. The band that contains the value sets the gauge color.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public	class RadialGaugeVisualization : BaseGaugeVisualization
	{
		RPGauge _gauge;

		/*
		 * INIT
		 */
		public RadialGaugeVisualization(string contextId) : base(contextId)
		{

		}

		/*
		 * CALCULATED PROPERTIES
		 */
		public override RPGaugeBase CreateGauge()
		{
			_gauge = new RPGauge(ContextId);
			return _gauge;
		}

		/*
		 * AUXILIARY
		 */
		public override void ApplyTheme()
		{
			base.ApplyTheme();
			_gauge.NonValueColor = ColorUtility.ConvertToNative(Theme.CFNoneColor);
		}

		public override void ResetVisualization(bool hard)
		{
			// Zeroes the range before the base reset sets the value to 0 and redraws, so the reset
			// gauge shows an empty range.
			_gauge.Min = 0;
			_gauge.Max = 0;
			base.ResetVisualization(hard);
		}

		/*
		 * DATA
		 */
		protected override void SetGaugeWithColumn(int colIndex, bool animate)
		{
			RPGauge gauge = this._gauge;
			MinMaxRange range = DataTableResultHelper.FindMinMaxWithBounds(WidgetWrapper.Data, Settings.Minimum, Settings.Maximum, colIndex);
			double value = DataTableResultHelper.GetValuesForColumnAtIndex(WidgetWrapper.Data, colIndex)[0];
			// Starting at the range minimum makes the animation sweep from the low end up to the
			// value.
			gauge.Value = range.Min;  // set to min so we can setup color and labels changes
			BandBase band = DataTableResultHelper.FindBandInNativeBandList(Settings.GaugeBands, value, range);

			gauge.Min = range.Min;
			gauge.Max = range.Max;
			if (animate) {
				// The band color is applied inside the animation block, together with the value,
				// so both change in one animation.
				gauge.Animate(new ExecutionBlock(delegate() {
					gauge.ValueColor = Theme.ResolveNativeColor(VisualizationHelper.ResolveBandColor(band.Color, Theme));
					gauge.Value = value;
				}), VisualizationAnimationDuration);
			}
			else {
				gauge.ValueColor = Theme.ResolveNativeColor(VisualizationHelper.ResolveBandColor(band.Color, Theme));
				gauge.Value = value;
				gauge.Update(false);
			}
		}
	}
}
