/*
 * Specializes the forecast screen for time-series forecasting, with a season length, a number of
 * periods and an include-bounds toggle. The constructor derives the longest allowed season from
 * the source row count and starts both season length and periods at that value. Tapping the season
 * cell opens a popup of lengths from 4 up to that maximum, and the chosen value is kept in
 * _seasonLength. On confirm, both values go into a ForecastingTransformation whose updated widget
 * is passed to the callback.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.Shared;
using TorraRix;
using Infragistics.ReportPlus.EMSecurity;
namespace Infragistics
{
	public class TimeSeriesForecastViewController : ForecastViewController
	{
		private RPEditorSettingsStringCell _seasonLengthCell;
		private RPEditorSettingsBoolCell _includeBoundsCell;
		private RPEditorSettingsInfo _includeBoundsCellInfo;
		private RPEditorSettingsInfo _seasonCellInfo;
		private int _seasonLength;
		/// <summary>
		/// Upper bound of the season-length picker, fixed in the constructor.
		/// </summary>
		private int _maxSeasonLength;

		public TimeSeriesForecastViewController(string contextId, Widget widget, IDataTable table, ObjectBlock widgetUpdatedBlock) : base(contextId, widget, widgetUpdatedBlock)
		{
			// We can only show a number based on the number of rows the table has.
			int rowCount = DataTableResultHelper.GetSourceRowCount(widget, table);
			// Twelve when the table has at least 24 rows, otherwise half the row count rounded
			// down. E.g. 18 rows give 9 and 7 rows give 3.
			_maxSeasonLength = rowCount >= 24 ? 12 : rowCount / 2;
			_seasonLength = _maxSeasonLength;
			// Periods start equal to the season length, so the periods cell first shows the same
			// number.
			_periodsToForecast = _seasonLength;
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

			_seasonLengthCell = new RPEditorSettingsStringCell(ContextId, "seasonLength");
			_seasonCellInfo = new RPEditorSettingsInfo {
																		DisplayNameLocalizationKey = EMLocalizationKeys.ForecastSeasonLength,
																		DisplayString = _seasonLength.ToString(),
			};

			this._seasonCellInfo.ItemClickedAction = o =>
																{
																	this.ShowSeasonLengthPicker();
																};

			_seasonLengthCell.SetBorderColor(CurrentTheme.DividerColor.Native);
			_seasonLengthCell.SetBorderWidth(CurrentTheme.BorderWidth1);
			_seasonLengthCell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_seasonLengthCell.Button.SetFont(this.CurrentTheme.BoldFont);
			_seasonLengthCell.Data = _seasonCellInfo;
			_seasonLengthCell.DisableBackgroundHighlights = true;
			base.View.AddSubview(_seasonLengthCell);

			// The include-bounds cell starts true, has an empty click action and is hidden.
			// LayoutSubviews still positions it, because GetCells returns it.
			_includeBoundsCell = new RPEditorSettingsBoolCell(this.ContextId, "includeBounds", true);
			_includeBoundsCellInfo = new RPEditorSettingsInfo();
			_includeBoundsCellInfo.ItemClickedAction = o =>
				{					
				};
			_includeBoundsCellInfo.DisplayBool = true;
			_includeBoundsCellInfo.DisplayNameLocalizationKey = EMLocalizationKeys.ForecastIncludeBounds;
			
			_includeBoundsCell.SetBorderColor(CurrentTheme.DividerColor.Native);
			_includeBoundsCell.SetBorderWidth(CurrentTheme.BorderWidth1);
			_includeBoundsCell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_includeBoundsCell.Data = _includeBoundsCellInfo;
			_includeBoundsCell.IsHidden = true;
			_includeBoundsCell.DisableBackgroundHighlights = true;
			base.View.AddSubview(_includeBoundsCell);
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastTimeSeries);
		}

		protected override string GetDescriptionLabelKey()
		{
			return EMLocalizationKeys.ForecastTimeSeriesConfiguration;
		}

		protected override int GetInitalPeriodsToForecast()
		{
			// The periods picker therefore lists 1 through 12.
			return 1;
		}

		protected override CPList GetCells()
		{
			// This order is the top-to-bottom order that LayoutSubviews uses.
			CPList cells = new CPList();
			cells.Add(_seasonLengthCell);
			cells.Add(_periodsCell);
			cells.Add(_includeBoundsCell);
			return cells;
		}

		private void ShowSeasonLengthPicker()
		{
			CPList cells = new CPList();

			// Lengths run from 4 to _maxSeasonLength inclusive. When the maximum is below 4, as
			// with fewer than 8 rows, no items are added.
			for (int i = 4; i <= _maxSeasonLength; i++)
				{
					cells.Add(new RPForecastNumberListItem(this.ContextId, i, _seasonLength == i, new CancellableObjectBlock((Object o) =>
					{
						// Same sequence as the periods picker: the value is read with 0 as the
						// fallback, the button text is updated, and the cell is resized, laid out
						// again and its drop-down shown.
						_seasonLength = NativeDataLayerUtility.ToInt(o, 0);
						_seasonLengthCell.SetButtonText(_seasonLength.ToString());
						_seasonLengthCell.TriggerSizeChanged();
						_seasonLengthCell.LayoutCell();
						_seasonLengthCell.ShowDropDown();
						return true;
					})));
				}

			_seasonLengthCell.ShowCellPopup(cells);
		}

		protected override void Forecast()
		{
			ForecastingTransformation forecasting = new ForecastingTransformation();
			forecasting.SeasonLength = _seasonLength;
			forecasting.PeriodsToForecast = _periodsToForecast;
			// The updated widget goes back through the callback given to the constructor.
			_widgetUpdatedBlock(DataSpevelviDex.GetUpdatedWidgetWithTransformation(_widget, forecasting));
		}
	}
}
