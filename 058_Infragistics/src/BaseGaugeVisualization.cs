/*
 * Base for gauge visualizations that show one numeric value from a widget's data table. The
 * subclass creates the gauge, and this class sizes it to the whole view and applies theme fonts
 * and colors. ReloadData chooses the value column, copies that column's number formatting onto the
 * gauge and hands the column to the subclass's SetGaugeWithColumn. With no data or no matching
 * column, it hides the gauge through ToggleNoData.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;

namespace Infragistics
{
	/*
	 * parent for LabelGaugeVisualization and RadialGaugeVisualization
	 */
	public	abstract class BaseGaugeVisualization : BaseVisualization
	{
		private RPGaugeBase _baseGauge;

		public abstract RPGaugeBase CreateGauge();
		abstract protected void SetGaugeWithColumn(int colIndex, bool aniamte);

		public BaseGaugeVisualization(string contextId) : base(contextId)
		{
			// The abstract CreateGauge runs here, before any derived constructor body, so
			// subclasses store their typed gauge reference inside CreateGauge.
			_baseGauge = CreateGauge();
			AddSubview(_baseGauge);
		}

		public RPGaugeBase GetGauge()
		{
			return _baseGauge;
		}

		virtual public GaugeVisualizationSettings Settings
		{
			// A hard cast that throws InvalidCastException if the widget's settings are not
			// GaugeVisualizationSettings.
			get { return (GaugeVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings; }
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			MeasureView(_baseGauge, 0, 0, w, h);
		}

		public override void ApplyTheme()
		{
			base.ApplyTheme();
			_baseGauge.LabelMaxFontSize = (float)Theme.ValueFontSizeL;
			_baseGauge.FontName = NativeUIUtility.Utility().ResolveNativeDrawingFont(CurrentTheme.RegularFontName);
			_baseGauge.TextColor = ColorUtility.ConvertToNative(Theme.ForegroundColor);
		}

		public override void ResetVisualization(bool hard)
		{
			base.ResetVisualization(hard);
			_baseGauge.Value = 0;
			// Update(false) sets the gauge to zero without animation.
			_baseGauge.Update(false);	// use Update since we dont want to animate this
		}

		protected override void ReloadData()
		{
			base.ReloadData();
			IDataTableResult dataResult = WidgetWrapper.Data;

			/// toggle visibility of gauge if no data
			if (HasData()) {
				int dataColumnIndex;
				if (WidgetWrapper.Widget.VisualizationDataSpec != null &&
					WidgetWrapper.Widget.VisualizationDataSpec.IsEmpty == false)
				{
					// With a non-empty data spec the value is taken from the last column;
					// otherwise the column is looked up by the configured name.
					dataColumnIndex = dataResult.Table.ColumnCount - 1;
				}
				else {
					dataColumnIndex = DataTableResultHelper.ResolveColumnIndexForFieldName(dataResult, Settings.ValueColumnName);
				}
				if (dataColumnIndex != -1) {
					ApplyGaugeFormatting(DataTableResultHelper.GetColumnAtIndex(dataResult, dataColumnIndex));
					// Animates only the first time the widget's data is loaded; later reloads set
					// the value directly.
					SetGaugeWithColumn(dataColumnIndex, !WidgetWrapper.AlreadyLoaded);
				} else {
					ToggleNoData(false);
				}
			} else {
				ToggleNoData(false);
			}
		}

		protected override void ToggleNoData(bool hasData)
		{
			base.ToggleNoData(hasData);
			_baseGauge.IsHidden = !hasData;
		}

		void ApplyGaugeFormatting(TableColumn valColumn)
		{
			NumberFormattingSpec numSpec = DataTableResultHelper.ResolveNumberSpec(valColumn);
			_baseGauge.ValueFormatFractionDigits = numSpec.DecimalDigits;
			_baseGauge.ValueFormatNegativeMode = numSpec.NegativeFormat == DashboardNegativeFormatType.Red ? FormatSettingsNegativeNumberMode.Red : FormatSettingsNegativeNumberMode.Standard;
			_baseGauge.ValueFormatType = VisualizationHelper.ResolveFormattingType(numSpec.FormatType);
			_baseGauge.ValueFormatMKFormatting = numSpec.MKFormat; // enum types  compatible so safe
			// A null currency symbol falls back to "$".
			_baseGauge.ValueFormatCurrencySymbol = numSpec.CurrencySymbol == null ? "$" : numSpec.CurrencySymbol;
			_baseGauge.ValueFormatShowGroupingSeparator = numSpec.ShowGroupingSeparator;
			_baseGauge.ValueFormatLocale = numSpec.Locale;
		}
	}
}
