/*
 * Specializes the forecast screen for linear regression. It sets the screen title and uses the
 * periods cell as its only setting. On confirm, it wraps the chosen period count in a
 * LinearRegressionTransformation and applies that to the widget.
 */
using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.EMSecurity;
using Infragistics.ReportPlus.Shared;

namespace Infragistics
{
	public class LinearRegressionForecastViewController : ForecastViewController
	{
		public LinearRegressionForecastViewController(string contextId, Widget widget, ObjectBlock widgetUpdatedBlock) : base(contextId, widget, widgetUpdatedBlock)
		{
			// Starts at zero, so the periods cell first shows 0.
			_periodsToForecast = 0;
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastLinearRegression);
		}

		protected override string GetDescriptionLabelKey()
		{
			return EMLocalizationKeys.ForecastLinearRegressionConfiguration;
		}

		protected override int GetInitalPeriodsToForecast()
		{
			// The periods picker therefore lists 0 through 12.
			return 0;
		}

		protected override CPList GetCells()
		{
			CPList cells = new CPList();
			cells.Add(_periodsCell);
			return cells;
		}

		protected override void Forecast()
		{
			LinearRegressionTransformation linearRegression = new LinearRegressionTransformation();
			linearRegression.PeriodsToForecast = _periodsToForecast;
			// The updated widget is passed on through the callback given to the constructor.
			_widgetUpdatedBlock(DataSpevelviDex.GetUpdatedWidgetWithTransformation(_widget, linearRegression));
		}
	}
}
