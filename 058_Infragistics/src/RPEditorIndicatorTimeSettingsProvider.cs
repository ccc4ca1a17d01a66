/*
 * Adds one editor row that picks the comparison period of an indicator visualization. The five
 * options are day, week, quarter, month and year over the previous one. The row's text is the
 * localized name of the data spec's IndicatorType. Each popup item also carries a description
 * naming the two periods being compared, built from the current date. Because of the IncludeToday
 * setting, that date is today or yesterday. Choosing an item deserializes its value, stores it on
 * the data spec and raises a spec-updated notification. The data spec and settings are cast to
 * IndicatorVisualizationDataSpec and IndicatorVisualizationSettings, so they must be of those
 * types.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;


namespace Infragistics
{
    public class RPEditorIndicatorTimeSettingsProvider : RPEditorBaseIndicatorSettingsProvider
    {
        public RPEditorIndicatorTimeSettingsProvider(CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
        }
        protected override void AddTypeSetting(CPList list, string group)
        {
            // The first callback opens the period popup for the tapped cell; the second sets the
            // row's display text from the spec's current indicator type.
            list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.IndicatorVisualizationTimePeriod, group, RPEditorSettingsDisplayValueType.String, obj =>
                    {
                         ShowIndicatorTypeList((RPEditorSettingsBaseCell)obj);
                    }, obj =>
                    {
                         SetupIndicatorType((RPEditorSettingsInfo)obj);
                    }));
        }
        private void SetupIndicatorType(RPEditorSettingsInfo info)
        {
            // The serialized enum string is also the localization key, so the row text matches the
            // popup item title.
            string indicatorVisType = DashboardEnumSerialization.WriteIndicatorVisualizationType(((IndicatorVisualizationDataSpec)_vizSpec).IndicatorType);
            info.DisplayString = NativeEMLocalizeUtil.Localize(indicatorVisType);
        }

        private void ShowIndicatorTypeList(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();

            DashboardIndicatorVisualizationType indicatorVisType = ((IndicatorVisualizationDataSpec)_vizSpec).IndicatorType;
            list.Add(CreateItemForIndicatorType(DashboardIndicatorVisualizationType.DayOverDay, indicatorVisType));
            list.Add(CreateItemForIndicatorType(DashboardIndicatorVisualizationType.WeekOverWeek, indicatorVisType));
            list.Add(CreateItemForIndicatorType(DashboardIndicatorVisualizationType.QuarterOverQuarter, indicatorVisType));
            list.Add(CreateItemForIndicatorType(DashboardIndicatorVisualizationType.MonthOverMonth, indicatorVisType));
            list.Add(CreateItemForIndicatorType(DashboardIndicatorVisualizationType.YearOverYear, indicatorVisType));

            cell.ShowCellPopup(list);
        }
        
        /// <summary>
        /// The item's value is the serialized enum string, which IndicatorTypeSelected later reads
        /// back; its subtitle comes from DescriptionForIndicatorType.
        /// </summary>
        private CPPopupListItem CreateItemForIndicatorType(DashboardIndicatorVisualizationType type, DashboardIndicatorVisualizationType currentType)
        {
            string enumValue = DashboardEnumSerialization.WriteIndicatorVisualizationType(type);
            return new CPPopupListItem(ContextId, null, CPViewModelCategory.None, NativeEMLocalizeUtil.Localize(enumValue), DescriptionForIndicatorType(type), 
                                       currentType == type, enumValue, obj =>
            {
                IndicatorTypeSelected((string)obj);
                return true;
            });
        }
        
        /// <summary>
        /// Builds text of the form "current versus previous". The first three AddToDate arguments
        /// used here are years, months and days, so each case steps back by one whole period.
        /// </summary>
        private string DescriptionForIndicatorType(DashboardIndicatorVisualizationType type)
        {
            DateTime date = DateUtility.Now();
            // When today is excluded, the base date moves back one day, so every period is
            // labelled from yesterday. For example, with MonthOverMonth on the first day of a
            // month, it compares the previous month with the month before that.
            if (!((IndicatorVisualizationSettings)_settings).IncludeToday)
            {
                date = DateUtility.AddToDate(date, 0, 0, -1, 0, 0);
            }

            switch (type)
            {
                case DashboardIndicatorVisualizationType.YearOverYear:
                {
                    // Stepping back one year gives the comparison year; only the year is shown, in
                    // the form "yyyy".
                    DateTime currentTimePeriodLastDate = DateUtility.AddToDate(date, -1, 0, 0, 0, 0);
                    return GetVersusDescription(DateUtility.GetStringForLocalDate(date, "yyyy"), 
                                                DateUtility.GetStringForLocalDate(currentTimePeriodLastDate, "yyyy"));
                }

                case DashboardIndicatorVisualizationType.QuarterOverQuarter:
                {
                    string currentQuarterText = GetQuarterText(date) + " " + DateUtility.GetStringForLocalDate(date, "yyyy");
                    // Stepping back three months always lands in the preceding quarter. For
                    // example, month 2 (quarter 1) becomes month 11 of the previous year, shown as
                    // quarter 4 with that earlier year.
                    DateTime currentTimePeriodLastDate = DateUtility.AddToDate(date, 0, -3, 0, 0, 0);
                    string lastTimePeriodText = GetQuarterText(currentTimePeriodLastDate) + " " + DateUtility.GetStringForLocalDate(currentTimePeriodLastDate, "yyyy");
                    return GetVersusDescription(currentQuarterText, lastTimePeriodText);
                }

                case DashboardIndicatorVisualizationType.MonthOverMonth:
                {
                    string currentMonthYear = DateUtility.GetStringForLocalDate(date, "MMM yyyy");
                    DateTime currentTimePeriodLastDate = DateUtility.AddToDate(date, 0, -1, 0, 0, 0);
                    string lastTimePeriodText = DateUtility.GetStringForLocalDate(currentTimePeriodLastDate, "MMM yyyy");
                    return GetVersusDescription(currentMonthYear, lastTimePeriodText);
                }

                case DashboardIndicatorVisualizationType.WeekOverWeek:
                {
                    // Both sides are single dates formatted as "MMM dd, yyyy": the base date and
                    // the date seven days earlier, not week ranges.
                    DateTime currentTimePeriodLastDate = DateUtility.AddToDate(date, 0, 0, -7, 0, 0);
                    return GetVersusDescription(DateUtility.GetStringForLocalDate(date, "MMM dd, yyyy"),
                                                DateUtility.GetStringForLocalDate(currentTimePeriodLastDate, "MMM dd, yyyy"));
                }

                case DashboardIndicatorVisualizationType.DayOverDay:
                {
                    // Same format as the weekly case, but the comparison date is only one day
                    // before the base date.
                    DateTime currentTimePeriodLastDate = DateUtility.AddToDate(date, 0, 0, -1, 0, 0);
                    return GetVersusDescription(DateUtility.GetStringForLocalDate(date, "MMM dd, yyyy"),
                                                DateUtility.GetStringForLocalDate(currentTimePeriodLastDate, "MMM dd, yyyy"));
                }
            }

            // Null is reached only for enum values not handled by the switch; all five types
            // offered in the popup have a case.
            return null;
        }
        
        private string GetVersusDescription(string firstText, string secondText)
        {
            string vs = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorVisualizationVersus);
            // The current period always comes first, then the localized "versus" word, then the
            // earlier period, separated by single spaces.
            return firstText + " " + vs + " " + secondText;
        }

        private string GetQuarterText(DateTime date)
        {
            // Integer division groups months 1–3, 4–6, 7–9 and 10–12 into quarters 1 to 4. For
            // example, month 8 gives (7 / 3) + 1 = 3.
            int quarter = ((DateUtility.GetMonthForDate(date) - 1) / 3) + 1;
            // The localized quarter template has its "{0}" placeholder replaced by the quarter
            // number.
            return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IndicatorVisualizationQuarter), "{0}", NativeStringUtility.ConvertNumberToString(quarter));
        }

        private void IndicatorTypeSelected(string type)
        {
            // This is the reverse of WriteIndicatorVisualizationType, so the item's value converts
            // back to the enum it came from.
            DashboardIndicatorVisualizationType dashboardIndicatorVisType = DashboardEnumDeserialization.ReadIndicatorVisualizationType(type);
            ((IndicatorVisualizationDataSpec)_vizSpec).IndicatorType = dashboardIndicatorVisType;
            NotifyVizSpecUpdated();
        }
    }
}
