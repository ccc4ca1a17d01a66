/*
 * Builds the editor settings list for radial pie and donut charts by adding Style entries on top
 * of the base chart list. Radial charts also get a zero-value legend toggle and a start-position
 * picker, and every chart here gets a slice-label picker and an others-threshold stepper. Each
 * entry pairs a setup callback, which fills in the display from Settings, with a show or change
 * callback, which writes the choice back to Settings and then calls NotifySettingsUpdated. The
 * others threshold is also held in a field, so the arrow clicks step from the last value that was
 * shown or set.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSliceSettingsProvider : RPEditorChartSettingsProvider
    {
		/// <summary>
		/// Working copy of the others threshold. SetupOthersThreshold seeds it from Settings, and
		/// each left or right arrow click steps one unit away from it, writing the result both here
		/// and to Settings.
		/// </summary>
		private double _lastOthersThreshold;

	    public RPEditorSliceSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
		{
		}

		public override CPList ResolveSettingsList()
        {
            CPList returnList = base.ResolveSettingsList();

			DashboardChartType chartType = Settings.ChartType;

			String styleCategory = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style);

            // Only the radial pie and radial donut types get the zero-value legend toggle and the
            // start-position picker; other slice charts get just the slice label and threshold
            // entries.
            if (chartType == DashboardChartType.RadialPie || chartType == DashboardChartType.RadialDonut)
            {
                RPEditorSettingsInfo showZeroInLegend = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowZeroValuesInLegend), styleCategory, RPEditorSettingsDisplayValueType.Bool, i => ShowZeroValueInLegendChanged((RPEditorSettingsInfo)i), i => SetupShowZeroValueInLegend((RPEditorSettingsInfo)i));
                // The disabled state is read from ShowLegends only when the list is built, so it
                // tracks the legend setting only after the list is resolved again.
                showZeroInLegend.IsDisabled = !Settings.ShowLegends;

				// Inserted at index 2 so the toggle follows the first two entries the base
				// provider returned, instead of going to the end.
				returnList.Insert(2, showZeroInLegend);

				// make start position the last item in the 'Style' group.
				returnList.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StartPosition), styleCategory, RPEditorSettingsDisplayValueType.String, c => ShowPieStartList((RPEditorSettingsBaseCell)c), i => SetupPieStart((RPEditorSettingsInfo)i)));
            }

			// add slice label
			returnList.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SliceLabel), styleCategory, RPEditorSettingsDisplayValueType.String, c => ShowSliceLabelList((RPEditorSettingsBaseCell)c), i => SetupSliceLabel((RPEditorSettingsInfo)i)));

			// add threshold
			RPEditorSettingsInfo othersThresholds = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CombineValuesOther), styleCategory, RPEditorSettingsDisplayValueType.StringWithShift, c => ShowOthersThresholdList((RPEditorSettingsStringShiftCell)c), i => SetupOthersThreshold((RPEditorSettingsInfo)i));
			returnList.Add(othersThresholds);

			return returnList;
        }

        /// <summary>
        /// Maps a displayed start degree to an icon. 0, 90 and 180 get their own icons, and any
        /// other value falls through to the 270 icon. Any chart type other than RadialPie gets the
        /// donut variant.
        /// </summary>
        private PathIcon GetPieStartIcon(int startPosition)
        {
            if (startPosition == 0)
                return Settings.ChartType == DashboardChartType.RadialPie ? EMIcons.Icons().GetPie0Icon() : EMIcons.Icons().GetDonut0Icon();
            if (startPosition == 90)
                return Settings.ChartType == DashboardChartType.RadialPie ? EMIcons.Icons().GetPie90Icon() : EMIcons.Icons().GetDonut90Icon();
            if (startPosition == 180)
                return Settings.ChartType == DashboardChartType.RadialPie ? EMIcons.Icons().GetPie180Icon() : EMIcons.Icons().GetDonut180Icon();

            return Settings.ChartType == DashboardChartType.RadialPie ? EMIcons.Icons().GetPie270Icon() : EMIcons.Icons().GetDonut270Icon();
        }

        private void SetupPieStart(RPEditorSettingsInfo info)
        {
            // The stored position is converted by VisualizationHelper before it is shown, so the
            // label and icon use the converted degree rather than the raw Settings value.
            int startPosition = VisualizationHelper.GetStartingDegreeFromChartingDegree(GetPieStartPosition());
            info.SelectionIcon = GetPieStartIcon(startPosition);
            info.DisplayString = startPosition.ToString() + "°";
        }

		private void ShowPieStartList(RPEditorSettingsBaseCell cell)
        {
            CPList lst = new CPList();
            // One popup item for each quarter turn. The value passed in is both the label and the
            // value handed back on selection.
            lst.Add(CreateItemForPieStartType(0, GetPieStartIcon(0), cell.CurrentHeight));
            lst.Add(CreateItemForPieStartType(90, GetPieStartIcon(90), cell.CurrentHeight));
            lst.Add(CreateItemForPieStartType(180, GetPieStartIcon(180), cell.CurrentHeight));
            lst.Add(CreateItemForPieStartType(270, GetPieStartIcon(270), cell.CurrentHeight));
            cell.ShowCellPopup(lst);
        }

        private int GetPieStartPosition()
        {
            // An unset position reads as 270, and SetupPieStart, the popup check mark and the icon
            // all go through this method.
            if (NativeDataLayerUtility.IsNullInt(Settings.PieStartPosition))
            {
                return 270;
            }
            return NativeDataLayerUtility.UnwrapInt(Settings.PieStartPosition);
        }

        private void SetupOthersThreshold(RPEditorSettingsInfo info)
        {
            // The stepper accepts 0 to 5, while the center-click popup lists only 0 to 4.
            info.MinValue = 0;
            info.MaxValue = 5;
            info.DisplaySubNameLocalizationKey = EMLocalizationKeys.ShowsAsOthers;
            info.DisplayString = Settings.OthersSliceThreshold.ToString() + "%";
            // Drops a "." or "," followed by 0 from the text, so a threshold that prints as "2.0%"
            // is shown as "2%".
            info.DisplayString = NativeStringUtility.RegexReplace(info.DisplayString, "(\\.|\\,)0", "");
            _lastOthersThreshold = Settings.OthersSliceThreshold;
        }

        private void UpdateOtherThreshold(double val)
        {
            _lastOthersThreshold = val;
            Settings.OthersSliceThreshold = _lastOthersThreshold;
            NotifySettingsUpdated(true);
        }

        private void ShowOthersThresholdList(RPEditorSettingsStringShiftCell cell)
        {
			// Captured before any update so the popup marks the item that matches the threshold in
			// effect when the cell was clicked.
			double baseThreshold = _lastOthersThreshold;

			if (cell.WasLeftClicked)
			{
				// With _lastOthersThreshold at 2, a left click stores 1 and a right click stores
				// 3, and each click notifies right away without opening a popup.
				UpdateOtherThreshold(_lastOthersThreshold - 1);
			}
			else if (cell.WasRightClicked)
			{
				UpdateOtherThreshold(_lastOthersThreshold + 1);
			}
			else if (cell.WasCenterClicked)
			{
				CPList lst = new CPList();

				// Builds items 0 to 4. Item 0 is labeled as showing all slices rather than as
				// "0%".
				for (int i = 0; i < 5; i++)
				{
					// in this case, 0 == Threshold of 0, meaning all slices will be shown, no others show up
					string displayValue = i.ToString() + "%";
					if (i == 0)
					{
						displayValue = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowAllSlices);
					}

					CPPopupListItem item = new CPPopupListItem(ContextId, null, 0, displayValue, baseThreshold == i, i,
						cell.CurrentHeight, o =>
						{
							UpdateOtherThreshold(NativeDataLayerUtility.ToDouble(o));
							return true;
						});

					item.OutlineOnly = true;
					lst.Add(item);
				}

				cell.ShowCellPopup(lst);
			}

		}

		private CPPopupListItem CreateItemForPieStartType(int value, PathIcon icon, double height)
        {
            // Recomputes the current displayed position for each item so that only the item equal
            // to it is marked as selected.
            int pos = VisualizationHelper.GetStartingDegreeFromChartingDegree(GetPieStartPosition());
            string label = value.ToString() + "°";
            return new CPPopupListItem(ContextId, icon, 0, label, pos == value, value, height,
                o =>
                {
                    StartPositionSelected((int)o);
                    return true;
                })
            { OutlineOnly = true };
        }

        private void StartPositionSelected(int value)
        {
            // The picked display degree goes through GetChartingDegreeFromStartingDegree and is
            // wrapped before it is stored, matching the form that GetPieStartPosition unwraps.
            Settings.PieStartPosition = NativeDataLayerUtility.WrapInt(VisualizationHelper.GetChartingDegreeFromStartingDegree(value));
            NotifySettingsUpdated(true);
        }

        private void SetupSliceLabel(RPEditorSettingsInfo info)
        {
            info.DisplayString = VisualizationHelper.ResolveLabelDisplayModeFriendlyName(Settings.LabelDisplayMode);
        }

        private void ShowSliceLabelList(RPEditorSettingsBaseCell cell)
        {
            CPList lst = new CPList();
            lst.Add(CreateItemForSliceLabelType(DashboardLabelDisplayMode.Percentages, cell.CurrentHeight));
            lst.Add(CreateItemForSliceLabelType(DashboardLabelDisplayMode.Values, cell.CurrentHeight));
            lst.Add(CreateItemForSliceLabelType(DashboardLabelDisplayMode.Names, cell.CurrentHeight));

            cell.ShowCellPopup(lst);
        }

        private CPPopupListItem CreateItemForSliceLabelType(DashboardLabelDisplayMode value, double height)
        {
            DashboardLabelDisplayMode currentValue = Settings.LabelDisplayMode;
            // Each item carries the serialized mode string as its value, and SliceLabelSelected
            // deserializes it back into the enum.
            string settingsValue = DashboardEnumSerialization.WriteLabelDisplayMode(value);
            string displayValue = VisualizationHelper.ResolveLabelDisplayModeFriendlyName(value);

            return new CPPopupListItem(ContextId, null, 0, displayValue, currentValue == value, settingsValue, height,
                o =>
                {
                    SliceLabelSelected((string)o);
                    return true;
                });
        }

        private void SliceLabelSelected(string value)
        {
            DashboardLabelDisplayMode newValue = DashboardEnumDeserialization.ReadLabelDisplayMode(value);
            Settings.LabelDisplayMode = newValue;
            NotifySettingsUpdated(true);
        }

        private void SetupShowZeroValueInLegend(RPEditorSettingsInfo info)
        {
            info.DisplayBool = Settings.ShowZeroValuesInLegend;
        }

        private void ShowZeroValueInLegendChanged(RPEditorSettingsInfo info)
        {
            Settings.ShowZeroValuesInLegend = info.DisplayBool;
            // Unlike the other handlers in this class, this one passes false to
            // NotifySettingsUpdated.
            NotifySettingsUpdated(false);
        }
    }
}
