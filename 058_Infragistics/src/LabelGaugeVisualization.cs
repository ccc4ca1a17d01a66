/*
 * Shows a single value as a label gauge whose color and shape can come from a matching band.
 * SetGaugeWithColumn reads the first row's value of the chosen column. A NaN value switches the
 * view to its no-data state.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public class LabelGaugeVisualization : BaseGaugeVisualization
	{
		RPLabelGauge _gauge;

		public LabelGaugeVisualization(string contextId) : base(contextId)
		{

		}

		public override RPGaugeBase CreateGauge()
		{
			_gauge = new RPLabelGauge(ContextId);
			return _gauge;
		}

		public override void ApplyTheme()
		{
			base.ApplyTheme();
			_gauge.LabelMinFontSize = (float)Theme.ValueFontSizeS;
		}

		protected override void SetGaugeWithColumn(int colIndex, bool animate)
		{
			RPLabelGauge gauge = this._gauge;
			// Resets the value first, so a column with no values leaves the gauge at zero.
			gauge.Value = 0;
			if (DataTableResultHelper.GetValuesForColumnAtIndex(WidgetWrapper.Data, colIndex) == null) {
				return;
			}
			double value = DataTableResultHelper.GetValuesForColumnAtIndex(WidgetWrapper.Data, colIndex)[0];
			// Only the first row's value is shown.
			if (double.IsNaN(value)) {
				ToggleNoData(false);
				return;
			}

			/// default is text
			GaugeShape shape = GaugeShape.Text;

			/// check for bands
			if (Settings.GaugeBands != null && Settings.SingleValueFormattingEnabled)
			{
				MinMaxRange range = DataTableResultHelper.FindMinMaxWithBounds(WidgetWrapper.Data, Settings.Minimum, Settings.Maximum, colIndex);
				BandBase band = DataTableResultHelper.FindBandInNativeBandList(Settings.GaugeBands, value, range);
				if (band != null) {
					gauge.ValueColor = Theme.ResolveNativeColor(VisualizationHelper.ResolveBandColor(band.Color, Theme));
					shape = VisualizationHelper.ResolveGaugeShape(band.Shape);
					if (shape == GaugeShape.Text) {
						shape = GaugeShape.Circle;  // no text while animating
					}
				}
			}

			/// change gauge
			if (animate) {
				// The value and shape change inside the animation block; without animation they
				// are set directly and redrawn with Update(false).
				gauge.Animate(new ExecutionBlock(delegate() {
					gauge.Value = value;
					gauge.Shape = shape;
				}), VisualizationAnimationDuration);
			}
			else {
				gauge.Value = value;
				gauge.Shape = shape;
				gauge.Update(false);
			}
		}
	}
}
