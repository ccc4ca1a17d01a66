/*
 * Translates dashboard filter rules between enum values and localized display strings, and builds
 * the popup item lists used to pick rules, fields and parameters. It also reads and writes rule
 * values and date ranges on the filter model types, and creates, finds and removes bindings
 * between widgets and global filters. Utility returns the instance registered for a context id,
 * creating and registering one on first use; that instance holds fixed arrays of rule values whose
 * order decides popup layout. Most methods dispatch on the runtime type of a filter or data spec
 * and fall back to null, an empty string or a default enum when no branch matches. Requests for
 * global filter data, quick filter data, XMLA schema and widget data are built here and passed to
 * a data client, with results returned through the caller's callbacks.
 */
#pragma warning disable

using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using PropertyDescriptorType = Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptorType;
using Infragistics.ReportPlus.DataLayer.Engine;
using Reveal.Sdk;

namespace Infragistics
{
    /// <summary>
    /// Instances are only created through Utility, because the constructor is private; the context
    /// id kept here selects the data layer context, theme and icons used by the instance methods.
    /// </summary>
    public class FiltersUtility
    {
        /// <summary>
        /// Name under which the instance is registered with CPContextManager, combined with the
        /// context id, so each context gets its own FiltersUtility.
        /// </summary>
        private static readonly string FiltersUtilityKey = "FiltersUtility";
        /// <summary>
        /// Fixed, ordered rule lists built once in the constructor and handed out by reference from
        /// the Get...RuleTypeValues methods; the date order is what the spacer indices in
        /// GetRuleByPopupItemsForFilter are written against.
        /// </summary>
        private DashboardDateRuleType[] _dateRuleTypeValues;
        private DashboardTimeRuleType[] _timeRuleTypeValues;
        private DashboardNumberRuleType[] _numberRuleTypeValues;
        private DashboardNumberRuleType[] _ssasNumberRuleTypeValues;
        private DashboardStringRuleType[] _stringRuleTypeValues;

        /// <summary>
        /// Context id passed to the constructor; used for data clients, formatting, icons, themes
        /// and every popup item this instance creates.
        /// </summary>
        private string _contextId;

        /// <summary>
        /// Looks up the instance registered for contextId and registers a new one only when none
        /// exists, so repeated calls with the same id share the same arrays and state.
        /// </summary>
        public static FiltersUtility Utility(string contextId)
        {
            var util = (FiltersUtility)CPContextManager.CheckForManager(contextId, FiltersUtilityKey);
            if (util == null)
            {
                // The value registered is cast back from what RegisterManagerForContext returns
                // rather than using the new object directly, so whatever that manager keeps for
                // the key is what the caller gets.
                util = (FiltersUtility)CPContextManager.RegisterManagerForContext(contextId, FiltersUtilityKey, new FiltersUtility(contextId));
            }
            return util;
        }

        /// <summary>
        /// Fills the rule arrays in a fixed order; changing the order changes popup item order and,
        /// for dates, where separators fall.
        /// </summary>
        private FiltersUtility(string contextId)
        {
            _contextId = contextId;

			// Twenty date rules; None is not included, so it never appears in a date popup,
			// although ConvertStringToDateRuleType can still return it.
			_dateRuleTypeValues = new DashboardDateRuleType[20];
			_dateRuleTypeValues[0] = DashboardDateRuleType.AllTime;
			_dateRuleTypeValues[1] = DashboardDateRuleType.Custom;
			_dateRuleTypeValues[2] = DashboardDateRuleType.Today;
			_dateRuleTypeValues[3] = DashboardDateRuleType.Yesterday;
			_dateRuleTypeValues[4] = DashboardDateRuleType.LastWeek;
			_dateRuleTypeValues[5] = DashboardDateRuleType.LastMonth;
			_dateRuleTypeValues[6] = DashboardDateRuleType.LastYear;
			_dateRuleTypeValues[7] = DashboardDateRuleType.ThisMonth;
			_dateRuleTypeValues[8] = DashboardDateRuleType.NextMonth;
			_dateRuleTypeValues[9] = DashboardDateRuleType.PreviousMonth;
			_dateRuleTypeValues[10] = DashboardDateRuleType.MonthToDate;
			_dateRuleTypeValues[11] = DashboardDateRuleType.ThisQuarter;
			_dateRuleTypeValues[12] = DashboardDateRuleType.NextQuarter;
			_dateRuleTypeValues[13] = DashboardDateRuleType.PreviousQuarter;
			_dateRuleTypeValues[14] = DashboardDateRuleType.QuarterToDate;
			_dateRuleTypeValues[15] = DashboardDateRuleType.ThisYear;
			_dateRuleTypeValues[16] = DashboardDateRuleType.NextYear;
			_dateRuleTypeValues[17] = DashboardDateRuleType.PreviousYear;
			_dateRuleTypeValues[18] = DashboardDateRuleType.YearToDate;
			_dateRuleTypeValues[19] = DashboardDateRuleType.TrailingTwelveMonths;

            // Only two time rules are offered in popups: AllTime and Custom; None again is left
            // out of the list but is still handled by the converters.
            _timeRuleTypeValues = new DashboardTimeRuleType[2];
			_timeRuleTypeValues[0] = DashboardTimeRuleType.AllTime;
			_timeRuleTypeValues[1] = DashboardTimeRuleType.Custom;

			// All eleven number rules, None first, used for tabular number filters.
			_numberRuleTypeValues = new DashboardNumberRuleType[11];
			_numberRuleTypeValues[0] = DashboardNumberRuleType.None;
			_numberRuleTypeValues[1] = DashboardNumberRuleType.Above_Average;
			_numberRuleTypeValues[2] = DashboardNumberRuleType.Above_or_Equal_To;
			_numberRuleTypeValues[3] = DashboardNumberRuleType.Above_Value;
			_numberRuleTypeValues[4] = DashboardNumberRuleType.Below_Average;
			_numberRuleTypeValues[5] = DashboardNumberRuleType.Below_or_Equal_To;
			_numberRuleTypeValues[6] = DashboardNumberRuleType.Below_Value;
			_numberRuleTypeValues[7] = DashboardNumberRuleType.Bottom_Items;
			_numberRuleTypeValues[8] = DashboardNumberRuleType.Bottom_Percentage;
			_numberRuleTypeValues[9] = DashboardNumberRuleType.Top_Items;
			_numberRuleTypeValues[10] = DashboardNumberRuleType.Top_Percentage;

			// Reduced number rule list for XMLA regular filters: None plus the top and bottom item
			// and percentage rules, with no average or value comparisons.
			_ssasNumberRuleTypeValues = new DashboardNumberRuleType[5];
			_ssasNumberRuleTypeValues[0] = DashboardNumberRuleType.None;
			_ssasNumberRuleTypeValues[1] = DashboardNumberRuleType.Bottom_Items;
			_ssasNumberRuleTypeValues[2] = DashboardNumberRuleType.Bottom_Percentage;
			_ssasNumberRuleTypeValues[3] = DashboardNumberRuleType.Top_Items;
			_ssasNumberRuleTypeValues[4] = DashboardNumberRuleType.Top_Percentage;

			// Seven string rules with None first; shared by tabular string filters and XMLA string
			// rules.
			_stringRuleTypeValues = new DashboardStringRuleType[7];
			_stringRuleTypeValues[0] = DashboardStringRuleType.None;
			_stringRuleTypeValues[1] = DashboardStringRuleType.Contains;
			_stringRuleTypeValues[2] = DashboardStringRuleType.Ends_With;
			_stringRuleTypeValues[3] = DashboardStringRuleType.Is_Equal_To;
			_stringRuleTypeValues[4] = DashboardStringRuleType.Not_Contains;
			_stringRuleTypeValues[5] = DashboardStringRuleType.Not_Equal_To;
			_stringRuleTypeValues[6] = DashboardStringRuleType.Starts_With;
        }

//#region Native Methods

		private string ContextId
		{
			get { return _contextId; }
		}

		/// <summary>
		/// Returns the cached array itself, not a copy, so writing into the result changes what
		/// every later caller in this context gets.
		/// </summary>
		public DashboardDateRuleType[] GetDateRuleTypeValues()
		{
			return _dateRuleTypeValues;
		}

        public DashboardTimeRuleType[] GetTimeRuleTypeValues()
		{
			return _timeRuleTypeValues;
		}

        public DashboardNumberRuleType[] GetNumberRuleTypeValues()
        {
            return _numberRuleTypeValues;
        }

        public DashboardNumberRuleType[] GetSsasNumberRuleTypeValues()
        {
            return _ssasNumberRuleTypeValues;
        }

        public DashboardStringRuleType[] GetStringRuleTypeValues()
		{
			return _stringRuleTypeValues;
		}

        /// <summary>
        /// Maps a localized display string back to a date rule by comparing it, in sequence, with
        /// the current localization of each rule's key; the match is exact and case-sensitive and
        /// depends on the same language being active as when the string was produced by
        /// ConvertDateRuleTypeToString.
        /// </summary>
        public DashboardDateRuleType ConvertStringToDateRuleType(string ruleType)
        {
            // Each branch calls Localize again, so a miss costs up to twenty-one lookups before
            // reaching the fallback.
            if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllTime))
            {
                return DashboardDateRuleType.AllTime;
            }
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomDateRange))
            {
                return DashboardDateRuleType.Custom;
            }
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastMonth))
            {
                return DashboardDateRuleType.LastMonth;
            }
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastWeek))
            {
                return DashboardDateRuleType.LastWeek;
            }
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastYear))
            {
                return DashboardDateRuleType.LastYear;
            }
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MonthToDate))
            {
                return DashboardDateRuleType.MonthToDate;
            }
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextMonth))
			{
				return DashboardDateRuleType.NextMonth;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextQuarter))
			{
				return DashboardDateRuleType.NextQuarter;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextYear))
			{
				return DashboardDateRuleType.NextYear;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None))
			{
				return DashboardDateRuleType.None;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousMonth))
			{
				return DashboardDateRuleType.PreviousMonth;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousQuarter))
			{
				return DashboardDateRuleType.PreviousQuarter;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousYear))
			{
				return DashboardDateRuleType.PreviousYear;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuarterToDate))
			{
				return DashboardDateRuleType.QuarterToDate;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisMonth))
			{
				return DashboardDateRuleType.ThisMonth;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisQuarter))
			{
				return DashboardDateRuleType.ThisQuarter;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisYear))
			{
				return DashboardDateRuleType.ThisYear;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today))
			{
				return DashboardDateRuleType.Today;
			}
			else if(ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.YearToDate))
			{
				return DashboardDateRuleType.YearToDate;
			}
            else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yesterday))
			{
				return DashboardDateRuleType.Yesterday;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TrailingTwelveMonths))
			{
				return DashboardDateRuleType.TrailingTwelveMonths;
			}

			// Any string that matches no key, including null, becomes Today rather than None or
			// AllTime.
			return DashboardDateRuleType.Today;
        }

        /// <summary>
        /// Time counterpart of ConvertStringToDateRuleType; note that the Custom rule is reached
        /// through the TimeRange key, not CustomDateRange.
        /// </summary>
        public DashboardTimeRuleType ConvertStringToTimeRuleType(string ruleType)
        {
			if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllTime))
			{
				return DashboardTimeRuleType.AllTime;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TimeRange))
			{
				return DashboardTimeRuleType.Custom;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None))
			{
				return DashboardTimeRuleType.None;
			}

			// Unrecognized input falls back to AllTime.
			return DashboardTimeRuleType.AllTime;
        }

        /// <summary>
        /// Inverse of ConvertNumberRuleTypeToString, by exact comparison with each localized key.
        /// </summary>
        public DashboardNumberRuleType ConvertStringToNumberRuleType(string ruleType)
        {
			if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveAverage))
			{
				return DashboardNumberRuleType.Above_Average;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveEqualsValue))
			{
				return DashboardNumberRuleType.Above_or_Equal_To;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveValue))
			{
				return DashboardNumberRuleType.Above_Value;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowAverage))
			{
				return DashboardNumberRuleType.Below_Average;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowEqualsValue))
			{
				return DashboardNumberRuleType.Below_or_Equal_To;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowValue))
			{
				return DashboardNumberRuleType.Below_Value;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BottomItems))
			{
				return DashboardNumberRuleType.Bottom_Items;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BottomPercent))
			{
				return DashboardNumberRuleType.Bottom_Percentage;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None))
			{
				return DashboardNumberRuleType.None;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TopItems))
			{
				return DashboardNumberRuleType.Top_Items;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TopPercent))
			{
				return DashboardNumberRuleType.Top_Percentage;
			}

			// Unrecognized input falls back to None, which DoesFilterRuleHaveNonDateInput treats
			// as needing no value.
			return DashboardNumberRuleType.None;
        }

        /// <summary>
        /// Inverse of ConvertStringRuleTypeToString; SetRuleTypeToFilter relies on an unmatched
        /// string yielding None to decide whether to try the number rules next for XMLA filters.
        /// </summary>
        public DashboardStringRuleType ConvertStringToStringRuleType(string ruleType)
        {
			if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Contains))
			{
				return DashboardStringRuleType.Contains;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EndsWith))
			{
				return DashboardStringRuleType.Ends_With;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IsEqual))
			{
				return DashboardStringRuleType.Is_Equal_To;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None))
			{
				return DashboardStringRuleType.None;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotContains))
			{
				return DashboardStringRuleType.Not_Contains;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotEquals))
			{
				return DashboardStringRuleType.Not_Equal_To;
			}
			else if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StartsWith))
			{
				return DashboardStringRuleType.Starts_With;
			}

			// Unrecognized input, including number rule labels, falls back to None.
			return DashboardStringRuleType.None;
        }

		/// <summary>
		/// Both arguments must have values: Nullable.Value throws InvalidOperationException when
		/// either is null.
		/// </summary>
		public string GetLocalizedTextForTimeRange(DateTime? from, DateTime? to)
		{
			return CreateLocalizedTimeStringHelper(from.Value, to.Value);
		}
		
		/// <summary>
		/// Fetches the full value list for a data-based global filter, optionally narrowed by
		/// searchTerm and expanded below valueToExpand; results and errors arrive asynchronously
		/// through the two callbacks.
		/// </summary>
		public void GetGlobalFilterData(IDashboardDocument dashboard, CPList globalFilters, GlobalFilter filter, string searchTerm, HierarchicalGlobalFilterValue valueToExpand, bool refresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetGlobalFilterDataInternal (dashboard, globalFilters, filter, searchTerm, false, valueToExpand, refresh, dataReady, dataError);
		}
		
		/// <summary>
		/// Same request with onlySelectedValues set and no search or expansion, so the data client
		/// returns just the currently selected values.
		/// </summary>
		public void GetGlobalFilterSelectedValues(IDashboardDocument dashboard, CPList globalFilters, GlobalFilter filter, bool refresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetGlobalFilterDataInternal (dashboard, globalFilters, filter, null, true, null, refresh, dataReady, dataError);
		}
		
		/// <summary>
		/// Selected-values request without the list of other global filters and without forcing a
		/// refresh; passing valueToExpand asks for the selection beneath that node.
		/// </summary>
		public void GetGlobalFilterSelectedPaths(IDashboardDocument dashboard, GlobalFilter filter, HierarchicalGlobalFilterValue valueToExpand, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetGlobalFilterDataInternal (dashboard, null, filter, null, true, valueToExpand, false, dataReady, dataError);
		}
		 
		/// <summary>
		/// Resolves a named date rule to concrete bounds through FilterUtility, passing the SDK's
		/// local-time-zone setting and a converter that FilterUtility can apply to DateTime values.
		/// </summary>
		public static DateRange GetDateRangeFromRuleType(DashboardDateRuleType ruleType)
		{
			return FilterUtility.GetDateRangeFromRuleType(ruleType, SdkUtility.UseLocalTimeZoneForNamedRanges(), delegate(object dt)
			{
				DateTime date = (DateTime)dt;
				return NativeDataLayerUtility.ApplyCurrentTimeZone(date);
			});
		}

		/// <summary>
		/// Because start and end are null here, a Custom rule always yields an empty string through
		/// this overload; only named rules produce text.
		/// </summary>
		public string GetLocalizedTextForDateRuleType(DashboardDateRuleType ruleType)
		{
			return GetLocalizedTextForDateRuleType(ruleType, null, null);
		}

		/// <summary>
		/// For every rule except Custom the supplied dates are ignored and replaced with the range
		/// computed by GetDateRangeFromRuleType; for Custom the caller's dates are used as given.
		/// </summary>
		public string GetLocalizedTextForDateRuleType(DashboardDateRuleType ruleType, DateTime? startDate, DateTime? endDate)
		{
			string format = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilterSubtitleFormat);
            // The localized subtitle format is fetched first and used for the single-date cases
            // below; the two-date case uses its own fixed format instead.
            if (ruleType != DashboardDateRuleType.Custom)
			{
				DateRange dates = GetDateRangeFromRuleType(ruleType);
				startDate = dates.From;
				endDate = dates.To;
            }
			//if we don't have any end point, don't show any subtitle
			if (!startDate.HasValue && !endDate.HasValue)
			{
				return "";
			}
			//if only one is specified, return just it
			else if (!startDate.HasValue)
			{
				return DateUtility.GetStringForUTCDate(endDate.Value, format);
			}
			else if (!endDate.HasValue)
			{
				return DateUtility.GetStringForUTCDate(startDate.Value, format);
			}
			else
			//both are specified
			{
				// Today and Yesterday cover a single day, so only the start date is shown even
				// though both ends are present.
				if (ruleType == DashboardDateRuleType.Yesterday || ruleType == DashboardDateRuleType.Today)
				{
					return DateUtility.GetStringForUTCDate(startDate.Value, format);
				}

				//create local timestring
				return CreateLocalizedDateStringHelper(startDate.Value, endDate.Value);
			}
		}
		
		/// <summary>
		/// Builds the two-date subtitle as the localized From word, the start date, the localized
		/// lower-case To word and the end date, joined by single spaces.
		/// </summary>
		private string CreateLocalizedDateStringHelper(DateTime start, DateTime end)
		{
			// Fixed pattern, not localized, so month names and order follow what DateUtility does
			// with this pattern rather than the subtitle format key.
			string format = "MMM d yyyy";

			string fromString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From);
			string toString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerTo);

			return fromString + " " + DateUtility.GetStringForUTCDate(start, format) + " " + toString + " " + DateUtility.GetStringForUTCDate(end, format);
		}
		
		/// <summary>
		/// Joins start and end with " : "; unlike the date helper it formats through
		/// GetStringForLocalDate rather than the UTC variant.
		/// </summary>
		private string CreateLocalizedTimeStringHelper(DateTime start, DateTime end)
		{
			string format = "hh:mm a";
			return DateUtility.GetStringForLocalDate(start, format) + " : " + DateUtility.GetStringForLocalDate(end, format);
		}
		
		/// <summary>
		/// Returns an empty string for a null range or a range without a start; otherwise the range
		/// is first converted with GetLocalDateRange and its start formatted with the fixed date
		/// pattern.
		/// </summary>
		public string GetLocalizedTextForStartDate(DateRange range)
		{
			if(range == null || !range.From.HasValue)
			{
				return "";
			}
			// The conversion is applied to the whole range and only From is read, so the To value
			// has no effect on the output.
			return DateUtility.GetStringForUTCDate(NativeDataLayerUtility.GetLocalDateRange(range).From.Value, "MMM d yyyy");
		}

		public string GetLocalizedTextForEndDate(DateRange range)
		{
			if(range == null || !range.To.HasValue)
			{
				return "";
			}
			return DateUtility.GetStringForUTCDate(NativeDataLayerUtility.GetLocalDateRange(range).To.Value, "MMM d yyyy");
		}

		/// <summary>
		/// Picks the custom range held by the filter type and delegates to
		/// GetLocalizedTextForStartDate; any other filter type yields an empty string.
		/// </summary>
		public string GetLocalizedTextForStartDateFromFilter(Filter filter)
		{
			if (filter is DateTimeFilter)
			{
				return GetLocalizedTextForStartDate(((DateTimeFilter)filter).CustomDateRange);
			}
			
			// Time filters are formatted with the same date pattern as date filters, so the text
			// shows a date rather than a clock time.
			if (filter is TimeFilter)
			{
				return GetLocalizedTextForStartDate(((TimeFilter)filter).CustomTimeRange);
			}
			
			if(filter is XmlaDateFilter)
			{
				return GetLocalizedTextForStartDate(((XmlaDateFilter)filter).CustomDateRange);
			}

			
			return "";
		}
		
		/// <summary>
		/// Mirror of GetLocalizedTextForStartDateFromFilter for the end of the range.
		/// </summary>
		public string GetLocalizedTextForEndDateFromFilter(Filter filter)
		{
			if (filter is DateTimeFilter)
			{
				return GetLocalizedTextForEndDate(((DateTimeFilter)filter).CustomDateRange);
			}

			if (filter is TimeFilter)
			{
				return GetLocalizedTextForEndDate(((TimeFilter)filter).CustomTimeRange);
			}
			
			if(filter is XmlaDateFilter)
			{
				return GetLocalizedTextForEndDate(((XmlaDateFilter)filter).CustomDateRange);
			}
				
			return "";
		}

		/// <summary>
		/// Puts a localized placeholder into the cell only when its display string is null or
		/// empty; an existing display string is left untouched.
		/// </summary>
		public void SetDateFilterCellAppearance(RPEditorSettingsInfo info)
		{
			if(info.DisplayString == null || info.DisplayString.Equals(""))
			{
				info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectADate);
			}
		}

        /// <summary>
        /// Localized label for a date rule; these strings are exactly what
        /// ConvertStringToDateRuleType compares against, so the two methods must keep the same key
        /// for each rule.
        /// </summary>
        public string ConvertDateRuleTypeToString(DashboardDateRuleType type)
		{
            if (type == DashboardDateRuleType.AllTime)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllTime);
			}
			else if (type == DashboardDateRuleType.Custom)
			{
				// Custom shares the CustomDateRange key, which UpdateFilterRangeText also compares
				// against to detect a custom range.
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomDateRange);
			}
			else if (type == DashboardDateRuleType.LastMonth)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastMonth);
			}
			else if (type == DashboardDateRuleType.LastWeek)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastWeek);
			}
			else if (type == DashboardDateRuleType.LastYear)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LastYear);
			}
			else if (type == DashboardDateRuleType.MonthToDate)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MonthToDate);
			}
			else if (type == DashboardDateRuleType.NextMonth)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextMonth);
			}
			else if (type == DashboardDateRuleType.NextQuarter)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextQuarter);
			}
			else if (type == DashboardDateRuleType.NextYear)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NextYear);
			}
			else if (type == DashboardDateRuleType.None)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
			}
			else if (type == DashboardDateRuleType.PreviousMonth)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousMonth);
			}
			else if (type == DashboardDateRuleType.PreviousQuarter)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousQuarter);
			}
			else if (type == DashboardDateRuleType.PreviousYear)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviousYear);
			}
			else if (type == DashboardDateRuleType.QuarterToDate)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuarterToDate);
			}
			else if (type == DashboardDateRuleType.ThisMonth)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisMonth);
			}
			else if (type == DashboardDateRuleType.ThisQuarter)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisQuarter);
			}
			else if (type == DashboardDateRuleType.ThisYear)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ThisYear);
			}
			else if (type == DashboardDateRuleType.Today)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today);
			}
			else if (type == DashboardDateRuleType.YearToDate)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.YearToDate);
			}
			else if (type == DashboardDateRuleType.Yesterday)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yesterday);
			}
			else if (type == DashboardDateRuleType.TrailingTwelveMonths)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TrailingTwelveMonths);
			}
			
			// A rule with no branch yields an empty string rather than null.
			return "";
		}
		
        /// <summary>
        /// Custom time rules are labelled with the TimeRange key, so a custom time filter is never
        /// recognized as a custom date range by UpdateFilterRangeText.
        /// </summary>
        public string ConvertTimeRuleTypeToString(DashboardTimeRuleType type)
		{
			if (type == DashboardTimeRuleType.AllTime)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllTime);
			}
			else if (type == DashboardTimeRuleType.Custom)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TimeRange);
			}
			else if (type == DashboardTimeRuleType.None)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
			}
			
			return "";
		}

        /// <summary>
        /// Localized label for a number rule, paired key for key with
        /// ConvertStringToNumberRuleType; unknown values give an empty string.
        /// </summary>
        public string ConvertNumberRuleTypeToString(DashboardNumberRuleType type)
        {
			if (type == DashboardNumberRuleType.Above_Average)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveAverage);
			}
			else if (type == DashboardNumberRuleType.Above_or_Equal_To)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveEqualsValue);
			}
			else if (type == DashboardNumberRuleType.Above_Value)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AboveValue);
			}
			else if (type == DashboardNumberRuleType.Below_Average)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowAverage);
			}
			else if (type == DashboardNumberRuleType.Below_or_Equal_To)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowEqualsValue);
			}
			else if (type == DashboardNumberRuleType.Below_Value)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BelowValue);
			}
			else if (type == DashboardNumberRuleType.Bottom_Items)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BottomItems);
			}
			else if (type == DashboardNumberRuleType.Bottom_Percentage)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BottomPercent);
			}
			else if (type == DashboardNumberRuleType.None)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
			}
			else if (type == DashboardNumberRuleType.Top_Items)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TopItems);
			}
			else if (type == DashboardNumberRuleType.Top_Percentage)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TopPercent);
			}

			return "";
        }

        /// <summary>
        /// Localized label for a string rule; None shares the key used by the other None labels, so
        /// all None labels compare equal after localization.
        /// </summary>
        public string ConvertStringRuleTypeToString(DashboardStringRuleType type)
        {
			if(type == DashboardStringRuleType.Contains)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Contains);
			}
			else if(type == DashboardStringRuleType.Ends_With)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EndsWith);
			}
			else if(type == DashboardStringRuleType.Is_Equal_To)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IsEqual);
			}
			else if(type == DashboardStringRuleType.None)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
			}
			else if(type == DashboardStringRuleType.Not_Contains)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotContains);
			}
			else if(type == DashboardStringRuleType.Not_Equal_To)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotEquals);
			}
			else if(type == DashboardStringRuleType.Starts_With)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StartsWith);
			}
			
			return "";
        }

        /// <summary>
        /// Field whose value identifies a member or row: the fixed MEMBER_UNIQUE_NAME column for
        /// XMLA global filters and the selected field for tabular ones; any other filter type gives
        /// null, which callers treat as no match.
        /// </summary>
        public static string GetKeyFieldName(DataSourceBasedGlobalFilter globalFilter)
        {
            if (globalFilter is XmlaGlobalFilter)
            {
                return "MEMBER_UNIQUE_NAME";
            }
            else if (globalFilter is TabularGlobalFilter)
            {
                return ((TabularGlobalFilter)globalFilter).SelectedFieldName;
            }
            return null;
        }

        /// <summary>
        /// Field whose text is shown and compared: MEMBER_CAPTION for XMLA, otherwise the same
        /// field as the key, so tabular filters compare and display the same column.
        /// </summary>
        public string GetDisplayFieldName(DataSourceBasedGlobalFilter globalFilter)
        {
            if (globalFilter is XmlaGlobalFilter)
            {
                return "MEMBER_CAPTION";
            }
            else
            {
                return GetKeyFieldName(globalFilter);
            }
        }

        /// <summary>
        /// Returns true as soon as one entry in selectedItems has a key-field value equal to the
        /// candidate's, using CompareValues so numbers of different types can still match.
        /// </summary>
        public static bool IsHierarchicalGlobalFilterValueSelected(DataSourceBasedGlobalFilter globalFilter, GlobalFilterValue filterValue, CPList selectedItems)
        {
            string fieldName = GetKeyFieldName(globalFilter);
            // Filters that are neither XMLA nor tabular have no key field, so nothing counts as
            // selected.
            if (fieldName == null)
            {
                return false;
            }

            for (int i = 0; i < selectedItems.Count; i++)
            {
                // Entries may be GlobalFilterValue, GlobalFilterSelectedItem or
                // GlobalFilterHierarchyDataModel; GetGlobalFilterValue reads the field from
                // whichever it is and yields null for anything else.
                object sel = GetGlobalFilterValue(selectedItems[i], fieldName);
                object val = filterValue.Values.GetObjectValue(fieldName);

                if (CompareValues(sel, val))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Collects the selected field's value from every selected item of a tabular global filter,
        /// in selection order; other filter types give an empty list, never null.
        /// </summary>
        public static CPList GetSelectedValuesFromFilter(GlobalFilter filter)
        {
            CPList selectedValues = new CPList();
            if (filter is TabularGlobalFilter)
            {
                TabularGlobalFilter filterObj = (TabularGlobalFilter)filter;
                for (int i = 0; i < filterObj.SelectedItems.Count; i++)
                {
                    GlobalFilterSelectedItem item = filterObj.SelectedItems[i];
                    selectedValues.Add(item.FieldValues.GetObjectValue(filterObj.SelectedFieldName));
                }
            }
            return selectedValues;
        }

        /// <summary>
        /// Reads fieldName from any of three item shapes; an unsupported item or a missing field
        /// gives null.
        /// </summary>
        public static object GetGlobalFilterValue(object item, string fieldName)
        {
            object itemValue = null;
            if (item is GlobalFilterValue)
            {
                itemValue = ((GlobalFilterValue)item).Values.GetObjectValue(fieldName);
            }

            if (item is GlobalFilterSelectedItem)
            {
                itemValue = ((GlobalFilterSelectedItem)item).FieldValues.GetObjectValue(fieldName);
            }

            if (item is GlobalFilterHierarchyDataModel)
            {
                itemValue = ((GlobalFilterHierarchyDataModel)item).filterValue.Values.GetObjectValue(fieldName);
            }
            return itemValue;
        }

		/// <summary>
		/// Finds the selection that corresponds to a fetched value by text, and returns either the
		/// given selected item or a new one built from the matching result, whichever already
		/// carries every field listed in results.IncludedFields.
		/// </summary>
		public GlobalFilterSelectedItem GetSelectedItemFromFilterResults(DataSourceBasedGlobalFilter globalFilter, object value, GlobalFilterValuesResult results)
		{
			// Comparison uses the display field, so for XMLA the member caption is matched rather
			// than the unique name.
			string fieldName = GetDisplayFieldName(globalFilter);
			if (fieldName == null)
			{
				return null;
			}

			// value must be a GlobalFilterSelectedItem or null; any other type makes this cast
			// throw InvalidCastException, while null leads to filterValue being null and a null
			// return.
			GlobalFilterSelectedItem item = (GlobalFilterSelectedItem)value;
			// A null value for the field means there is nothing to match against, and the method
			// returns null without scanning results.
			object filterValue = GetGlobalFilterValue(value, fieldName);
			if (filterValue != null)
			{
				for (int j = 0; j < results.Values.Count; j++)
				{
					GlobalFilterValue resultValue = results.Values[j];
					object val = resultValue.Values.GetObjectValue(fieldName);
					if (val != null)
					{
						// Use the ORIGINAL column's type. In an XMLA GlobalFilter, this will be the 
						// member Caption, which is always text. Using the resultValue's value will
						// cause formatting to be applied in XMLA.
                        string origText = GetFilterValueText(globalFilter, fieldName, filterValue);

                        bool matches = false;
                        // A result matches if its label equals the original text, or failing that
                        // its raw field value's ToString equals it; for example original text "42"
                        // matches a result whose value is the integer 42 even when its label is
                        // formatted differently.
                        if (origText.Equals(resultValue.Label))
						{
							matches = true;
						}
						else
						{
							string valStr = val.ToString();						
							if (origText.Equals(valStr))
							{
								matches = true;
							}
						}
						
						if (matches)
						{
							// The existing selection is preferred when it already has all required
							// fields; otherwise a new item wrapping the result's field values is
							// returned if those cover the requirement.
							if (GlobalFilterSelectionContainsRequiredFields(item.FieldValues.GetAllKeys(), results.IncludedFields))
							{
								return item;
							}
							else if (GlobalFilterSelectionContainsRequiredFields(resultValue.Values.GetAllKeys(), results.IncludedFields))
							{
								// The new item shares the result's Values object rather than
								// copying key by key, unlike CreateGlobalFilterSelectedItem.
								return new GlobalFilterSelectedItem { FieldValues = resultValue.Values };
							}
						}
					}
				}
			}
			// Reached when no result matches, or when matches were found but neither side had all
			// required fields.
			return null;
		}

		/// <summary>
		/// Turns a field value into the text used for comparison and display: dates go through the
		/// context's formatter with the field's type, other values through ToString.
		/// </summary>
		private string GetFieldValueText(DashboardDataType fieldType, object value)
		{
			if (value is DateTime)
			{
				return DataLayerContextManager.Context(ContextId).Formatting.FormatDate((DateTime)value, fieldType);
			}
			else 
			{
				// Null and the empty string are both replaced by the shared placeholder from
				// QuickFilterDataRequest, so they display and compare as the same value.
				if (value != null && (!(value is string) || !((string)value).Equals("")))
				{
					return value.ToString();
				}
				else
				{
					return QuickFilterDataRequest.nullOrEmpty;
				}
			}
		}

		/// <summary>
		/// Wrapper over GetFieldValueText that first resolves the field's type from the filter's
		/// tabular spec.
		/// </summary>
		public string GetFilterValueText(DataSourceBasedGlobalFilter filter, string selectedFieldName, object value)
		{
			// Date is the default when the type cannot be found, for example for XMLA filters; it
			// only affects DateTime values, since other values are formatted with ToString
			// regardless of type.
			DashboardDataType type = GetFieldType(filter, selectedFieldName, DashboardDataType.Date);
			return GetFieldValueText(type, value);
		}

		/// <summary>
		/// Looks the field up in a tabular global filter's spec; a non-tabular filter, a missing
		/// spec or an unknown field name all yield defaultType.
		/// </summary>
		private static DashboardDataType GetFieldType(DataSourceBasedGlobalFilter filter, string fieldName, DashboardDataType defaultType)
		{
			if (filter is TabularGlobalFilter)
			{
				TabularDataSpec spec = ((TabularGlobalFilter)filter).DataSpec;
				if (spec != null)
				{
					Field field = DashboardModelUtils.GetField(spec.Fields, fieldName);
					if (field != null)
					{
						return field.FieldType;
					}
				}
			}
			return defaultType;
		}

		/// <summary>
		/// True when every required key appears in selectionKeys, using ordinal string equality;
		/// for example selection A, B, C with required A, C gives true, required A, D gives false.
		/// </summary>
		private bool GlobalFilterSelectionContainsRequiredFields(List<string> selectionKeys, List<string> requiredKeys)
		{
			// Either list being null counts as not containing the required fields.
			if (selectionKeys == null || requiredKeys == null)
			{
				return false;
			}
			
			// Quick reject: more required keys than selection keys cannot all be present, assuming
			// the required list has no duplicates. An empty required list passes every non-null
			// selection.
			if (requiredKeys.Count > selectionKeys.Count)
			{
				return false;
			}
			
			// Nested scan costing required times selection comparisons, stopping at the first
			// required key that is missing.
			for (int j = 0; j < requiredKeys.Count; j++)
			{
				string requiredField = requiredKeys[j];
				bool match = false;
				for (int k = 0; k < selectionKeys.Count; k++)
				{
					string resultField = selectionKeys[k];
					if (requiredField.Equals(resultField))
					{
						match = true;
						break;
					}
				}
				
				if (!match)
				{
					return false;
				}
			}
			return true;
		}

        /// <summary>
        /// Unwraps the hierarchy model node and applies the same key-field comparison as
        /// IsHierarchicalGlobalFilterValueSelected.
        /// </summary>
        public static bool IsHierarchicalGlobalFilterModelObjectSelected(DataSourceBasedGlobalFilter globalFilter, GlobalFilterHierarchyDataModel filterModel, CPList selectedItems)
        {
            return IsHierarchicalGlobalFilterValueSelected(globalFilter, filterModel.filterValue, selectedItems);
        }

        /// <summary>
        /// Compares the candidate's selectedField value with the same field of each selected item
        /// using CompareValues; true on the first match, false for an empty list.
        /// </summary>
        public static bool IsGlobalFilterValueSelected(GlobalFilterValue filterValue, List<GlobalFilterSelectedItem> selectedItems, string selectedField)
        {
            for (int i = 0; i < selectedItems.Count; i++)
            {
                GlobalFilterSelectedItem item = (GlobalFilterSelectedItem)selectedItems[i];
                object val = filterValue.Values.GetObjectValue(selectedField);
                object sel = item.FieldValues.GetObjectValue(selectedField);

                if (CompareValues(val, sel))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Equality used for selection checks: first CPMathUtility.IsObjectEqualToObject, then, if
        /// both are numbers, equality of their double conversions.
        /// </summary>
        private static bool CompareValues(object val1, object val2)
        {
            if (CPMathUtility.IsObjectEqualToObject(val1, val2))
            {
                return true;
            }
            else
            {
                // Let's accept 5 == 5.0000
                if (NativeDataLayerUtility.IsNumber(val1) && NativeDataLayerUtility.IsNumber(val2))
                {
                    // Example: an integer 5 and a double 5.0 fail the first test when their types
                    // differ, but both convert to 5.0 here and compare equal.
                    double dVal1 = NativeDataLayerUtility.ToDouble(val1);
                    double dVal2 = NativeDataLayerUtility.ToDouble(val2);
                    if (dVal1 == dVal2)
                    {
                        return true;
                    }
                }
            }

            return false;

        }

//#endregion
 
//#region Hierarchical Quick Filters
        public static bool IsHierarchicalQuickFilterValueSelected(HierarchicalFilterValue filterValue, CPList selectedItems)
        {
            // Unlike the global filter checks this uses only IsObjectEqualToObject, so numerically
            // equal values of different types are not treated as the same.
            for (int i = 0; i < selectedItems.Count; i++)
            {
                object item = selectedItems[i];
                object selected = null;
                if (item is QuickFilterHierarchyDataModel)
                {
                    // The cast goes through selectedItems[i] again rather than item; both refer to
                    // the same element. Entries of any other type leave selected as null for the
                    // comparison.
                    selected = ((QuickFilterHierarchyDataModel)selectedItems[i]).filterValue.Value;
                }
                else if (item is FilterValue)
                {
                    selected = ((FilterValue)item).Value;
                }

                if (CPMathUtility.IsObjectEqualToObject(filterValue.Value, selected))
                {
                    return true;
                }
            }

            return false;
        }

		/// <summary>
		/// Unwraps the quick filter hierarchy node and applies
		/// IsHierarchicalQuickFilterValueSelected.
		/// </summary>
		public static bool IsHierarchicalQuickFilterModelObjectSelected(QuickFilterHierarchyDataModel filterModel, CPList selectedItems)
		{
			return FiltersUtility.IsHierarchicalQuickFilterValueSelected(filterModel.filterValue, selectedItems);
		}
//#endregion

//#region QuickFilters

        public static bool IsQuickFilterValueSelected(FilterValue filterValue, List<FilterValue> selectedItems)
        {
            // Flat quick filter check over typed FilterValue entries, using CompareValues so 5 and
            // 5.0 match.
            for (int i = 0; i < selectedItems.Count; i++)
            {
                FilterValue item = selectedItems[i];

                if (CompareValues(filterValue.Value, item.Value))
                {
                   return true;
				}
            }

            return false;

        }
        
        /// <summary>
        /// Builds a selection by copying every key and value from the hierarchical value's field
        /// map; a null argument yields an item with no field values.
        /// </summary>
        public static GlobalFilterSelectedItem CreateGlobalFilterSelectedItem(HierarchicalGlobalFilterValue filterValue)
        {
            GlobalFilterSelectedItem item = new GlobalFilterSelectedItem();
			//creates a name based selection rather than based on the name of the hierarchi
			if(filterValue != null) {
				// Copying all keys, not just the hierarchy's key field, lets the selection later
				// satisfy the required-fields check in GetSelectedItemFromFilterResults.
				List<string> keys = filterValue.Values.GetAllKeys();
				for(int i = 0; i < keys.Count; i++)
				{
					string key = keys[i];
					item.FieldValues.SetObjectValue(key, filterValue.Values.GetObjectValue(key));
				}
			}
   
            return item;
        }  

		/// <summary>
		/// Returns the selected nodes below rootNode in depth-first order; the root itself is never
		/// added, and a null root gives an empty list.
		/// </summary>
		public CPList GetSelectedItemsInHierarchy(HierarchyDataModel rootNode)
		{
			CPList selectedItems = new CPList();
			if (rootNode != null)
			{
				AddSelectedItemsInHierarchyToList(rootNode, selectedItems);
			}
			return selectedItems;
		}
		
		/// <summary>
		/// Walks children in order: a selected child is added and its own subtree is not visited,
		/// while an unselected child is only descended into when it reports selected descendants.
		/// </summary>
		private void AddSelectedItemsInHierarchyToList(HierarchyDataModel node, CPList selectedItems)
		{
			CPList children = node.children;
			for (int i = 0; i < children.Count; i++)
			{
                HierarchyDataModel child = (HierarchyDataModel)children[i];
                // Stopping at a selected node means a fully selected branch is represented by its
                // top node only.
                if (child.isSelected)
				{
					selectedItems.Add(child);
				}
				else if(child.hasSelectedItems)
				{
					AddSelectedItemsInHierarchyToList(child, selectedItems);
				}
			}
		}

        /// <summary>
        /// Gathers a widget's filters: quick filters for tabular specs and dimension filters for
        /// XMLA specs; both tests run independently and a spec that is neither gives an empty list.
        /// </summary>
        public CPList GetWidgetFilters(Infragistics.ReportPlus.DashboardModel.Widget widget)
        {
            CPList filters = new CPList();
            if (widget.DataSpec.IsTabular)
            {
                TabularDataSpec spec = (TabularDataSpec)widget.DataSpec;
                for (int i = 0; i < spec.QuickFilters.Count; i++)
                {
                    filters.Add(spec.QuickFilters[i]);
                }
            }

            if (widget.DataSpec.IsXmla)
            {
                XmlaDataSpec spec = (XmlaDataSpec)widget.DataSpec;
                for (int i = 0; i < spec.Filters.Count; i++)
                {
                    filters.Add(spec.Filters[i]);
                }
            }

            return filters;
        }

        /// <summary>
        /// Name used to identify a widget filter: a quick filter's field name or an XMLA element's
        /// unique name; anything else gives an empty string.
        /// </summary>
        public string GetWidgetFilterName(object widgetFilter)
        {
            if (widgetFilter is QuickFilter)
            {
                return ((QuickFilter)widgetFilter).FieldName;
            }
            else if (widgetFilter is XmlaDimensionElement)
            {
                return ((XmlaDimensionElement)widgetFilter).UniqueName;
            }
            return "";

        }
//#endregion

//#region PopUp Creators
        public PathIcon GetIconForDataType(DashboardDataType type)
        {
            // Date, DateTime and Time share the date icon; any other type returns null.
            PathIcon icon = null;
            
			if (type == DashboardDataType.Date || type == DashboardDataType.DateTime || type == DashboardDataType.Time)
            {
                icon = EMIcons.Icons().GetDateIcon(_contextId);
                // The color is assigned onto the icon object returned by EMIcons, taken from the
                // context's theme for that data type.
                icon.Color = ThemeManager.Theme(_contextId).DateTypeColor.Color;
            }
            else if (type == DashboardDataType.Number)
            {
                icon = EMIcons.Icons().GetNumericIcon(_contextId);
                icon.Color = ThemeManager.Theme(_contextId).NumericTypeColor.Color;
            }
            else if (type == DashboardDataType.Text)
            {
                icon = EMIcons.Icons().GetStringIcon(_contextId);
                icon.Color = ThemeManager.Theme(_contextId).TextTypeColor.Color;
            }
            
            return icon;
        }

        /// <summary>
        /// Theme color for a data type using the same grouping as GetIconForDataType; unmatched
        /// types give 0.
        /// </summary>
        public int GetIconColorForDataType(DashboardDataType type)
        {
			if (type == DashboardDataType.Date || type == DashboardDataType.DateTime || type == DashboardDataType.Time)
            {
                return ThemeManager.Theme(_contextId).DateTypeColor.Color;
            }
            else if (type == DashboardDataType.Number)
            {
                return ThemeManager.Theme(_contextId).NumericTypeColor.Color;
            }
            else if (type == DashboardDataType.Text)
            {
                return ThemeManager.Theme(_contextId).TextTypeColor.Color;
            }

            return 0;
        }

		/// <summary>
		/// Convenience overload that includes the AllTime item.
		/// </summary>
		public CPList GetRuleByPopupItemsForFilter(System.Object filter, CancellableObjectBlock action, bool includeSelectValuesOption)
		{
			return this.GetRuleByPopupItemsForFilter(filter, action, includeSelectValuesOption, true);
        }
		
		/// <summary>
		/// Builds the rule picker for a filter: dispatches on its type and adds one popup item per
		/// rule from the matching cached array, marking the item whose rule equals the filter's
		/// current rule as selected. Every item uses the same action callback.
		/// </summary>
		public CPList GetRuleByPopupItemsForFilter(System.Object filter, CancellableObjectBlock action, bool includeSelectValuesOption, bool includeAllTime)
		{
			CPList popupItems = new CPList();

			DashboardDateRuleType currentRule = DashboardDateRuleType.AllTime;

			Boolean isDateFilter = false;
			// Only objects that are Filter can be in value-list mode, so the select-values item
			// and its selected state depend on this flag.
			Boolean isFilter = filter is Filter;

			if (filter is DateGlobalFilter) {
				isDateFilter = true;
				currentRule = ((DateGlobalFilter)filter).RuleType;
            }
            else if (filter is DateTimeFilter) {	
				isDateFilter = true;
				currentRule = ((DateTimeFilter)filter).RuleType;
            }
            else if (filter is XmlaDateFilter)  {   
				isDateFilter = true;
				currentRule = ((XmlaDateFilter)filter).RuleType;
			}

			if (isDateFilter) {

				// Indices into the date rule array before which a spacer is inserted: 1 Custom, 2
				// Today, 4 LastWeek, 7 ThisMonth, 11 ThisQuarter and 15 ThisYear. The trailing -1
				// never equals an index, so breakIndex stops advancing at it and never runs past
				// the array.
				int[] breaks = new int[] { 1, 2, 4, 7, 11, 15 , -1};

				int breakIndex = 0;

				bool selectValuesSelected = false;
				if (isFilter) {
					// A filter in ValueList mode is shown with the select-values item selected and
					// no date rule selected.
					selectValuesSelected = ((Filter)filter).FilterType == DashboardFilterEnumType.ValueList;
                }

                DashboardDateRuleType[] dateRules = GetDateRuleTypeValues();

				for (int i = 0; i < dateRules.Length; i++) {
					DashboardDateRuleType r = dateRules[i];
					
					// INSERT SELECT VALUE OPTION
					if (isFilter && i == 2 && includeSelectValuesOption) {
						// Inserted just before the rule at index 2, giving spacer, select values,
						// then the usual spacer and Today.
						string selectValuesTitle = (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues));
						popupItems.Add(new CPPopupListItemSpacer(_contextId));
						popupItems.Add(new CPPopupListItem(_contextId, null, 0, selectValuesTitle, selectValuesSelected, selectValuesTitle, action));
					}
					
					// AllTime is skipped when includeAllTime is false; the break check sits inside
					// this block, which is safe because the first break index is 1, not 0.
					if (!(r == DashboardDateRuleType.AllTime && !includeAllTime)) {
						string title = ConvertDateRuleTypeToString(r);
						
						if(i == breaks[breakIndex]) {
							breakIndex++;
							popupItems.Add(new CPPopupListItemSpacer(_contextId));
						}	
						
						// A rule is marked only when it equals the current rule and value-list
						// mode is off; with no date filter type matched the current rule stays
						// AllTime.
						popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, (currentRule == r && !selectValuesSelected), title, action));
					}
				}
			}
			else if (filter is TimeFilter) {			

				// Time filters get the two time rules with no spacers and no select-values item.
				TimeFilter timeFilter = (TimeFilter)filter;
				DashboardTimeRuleType[] timeRuleTypeValues = GetTimeRuleTypeValues();
				
				for (int i = 0; i < timeRuleTypeValues.Length; i++) {
					string title = ConvertTimeRuleTypeToString(timeRuleTypeValues[i]);
					popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, timeFilter.RuleType == timeRuleTypeValues[i], title, action));
				}
			}
			else if (filter is NumberFilter) {			

				NumberFilter numberFilter = (NumberFilter)filter;
				DashboardNumberRuleType[] numberRuleTypeValues = GetNumberRuleTypeValues();
				
				for (int i = 0; i < numberRuleTypeValues.Length; i++) {
					string title = ConvertNumberRuleTypeToString(numberRuleTypeValues[i]);
					popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, numberFilter.RuleType == numberRuleTypeValues[i], title, action));
				}
			}
			else if (filter is StringFilter) {	
								
				StringFilter stringFilter = (StringFilter)filter;
				DashboardStringRuleType[] stringRuleTypeValues = GetStringRuleTypeValues();
				
				for (int i = 0; i < stringRuleTypeValues.Length; i++) {
					string title = ConvertStringRuleTypeToString(stringRuleTypeValues[i]);
					popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, stringFilter.RuleType == stringRuleTypeValues[i], title, action));
				}
			}
			else if (filter is XmlaRegularFilter) {
				// XMLA regular filters show SSAS number rules when their rule is numeric, or
				// string rules when it is a string rule or absent; a rule of any other type
				// produces no items.
				XmlaRegularFilter xmlaFilter = (XmlaRegularFilter)filter;
				if (xmlaFilter.FilterRule is XmlaNumberFilterRule) {
					XmlaNumberFilterRule xmlaNumberFilter = (XmlaNumberFilterRule)xmlaFilter.FilterRule;
					DashboardNumberRuleType[] ssasNumberRuleTypeValues = GetSsasNumberRuleTypeValues();
					
					for (int i = 0; i < ssasNumberRuleTypeValues.Length; i++) {
						string title = ConvertNumberRuleTypeToString(ssasNumberRuleTypeValues[i]);
						popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, xmlaNumberFilter.RuleType == ssasNumberRuleTypeValues[i], title, action));					
					}
				}
				else if (xmlaFilter.FilterRule is XmlaStringFilterRule || xmlaFilter.FilterRule == null) {
					
					// A null FilterRule passes the check above and is treated as a string rule
					// with None selected.
					XmlaStringFilterRule xmlaStringFilter = (XmlaStringFilterRule)xmlaFilter.FilterRule;
					DashboardStringRuleType[] stringRuleTypeValues = GetStringRuleTypeValues();
					
					DashboardStringRuleType selectedValue = xmlaStringFilter == null ? DashboardStringRuleType.None : xmlaStringFilter.RuleType;
					
					for (int i = 0; i < stringRuleTypeValues.Length; i++) {					
						string title = ConvertStringRuleTypeToString(stringRuleTypeValues[i]);
						popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, selectedValue == stringRuleTypeValues[i], title, action));
					}
				}
			}

			return popupItems;
		}

        /// <summary>
        /// Builds the combined picker for an XMLA dimension filter: a None item, a Text label
        /// followed by the non-None string rules, then a Number label followed by the non-None SSAS
        /// number rules, thirteen entries in all. Other filter types give an empty list.
        /// </summary>
        public CPList GetRuleByPopupItemsForSsasDimensionFilter(System.Object filter, CancellableObjectBlock action)
        {
            CPList popupItems = new CPList();

			if (filter is XmlaRegularFilter) {
				XmlaRegularFilter xmlaFilter = (XmlaRegularFilter)filter;
				
				DashboardStringRuleType currentStringRule = DashboardStringRuleType.None;
				DashboardNumberRuleType currentNumberRule = DashboardNumberRuleType.None;
				
				if (xmlaFilter.FilterRule is XmlaNumberFilterRule) {
					currentNumberRule = ((XmlaNumberFilterRule)xmlaFilter.FilterRule).RuleType;
				}
				else if (xmlaFilter.FilterRule is XmlaStringFilterRule || xmlaFilter.FilterRule == null)
				{
					XmlaStringFilterRule xmlaStringFilter = (XmlaStringFilterRule)xmlaFilter.FilterRule;
					currentStringRule = xmlaStringFilter == null ? DashboardStringRuleType.None : xmlaStringFilter.RuleType;
				}

				// The None item is selected only when neither a string nor a number rule is
				// active; a null FilterRule counts as both being None.
				bool selectValuesSelected = currentNumberRule == DashboardNumberRuleType.None
					&& currentStringRule == DashboardStringRuleType.None;

                DashboardNumberRuleType[] ssasNumberRuleTypeValues = GetSsasNumberRuleTypeValues();
                DashboardStringRuleType[] stringRuleTypeValues = GetStringRuleTypeValues();

				// The None entry uses the string None label for both its title and its value.
				popupItems.Add(new CPPopupListItem(_contextId, null, 0, ConvertStringRuleTypeToString(DashboardStringRuleType.None), selectValuesSelected, ConvertStringRuleTypeToString(DashboardStringRuleType.None), action));

				// Create Text Header Row
				popupItems.Add(new CPPopupListItemLabel(_contextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Text)));

                // None is skipped in both loops because it is already represented by the first
                // item.
                for (int i = 0; i < stringRuleTypeValues.Length; i++)
                {
                    if (stringRuleTypeValues[i] != DashboardStringRuleType.None)
                    {
                        string title = ConvertStringRuleTypeToString(stringRuleTypeValues[i]);
                        popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, currentStringRule == stringRuleTypeValues[i], title, action));
                    }
                }

				// Create Number Header Row
				popupItems.Add(new CPPopupListItemLabel(_contextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Number)));

				for (int i = 0; i < ssasNumberRuleTypeValues.Length; i++) {
					if (ssasNumberRuleTypeValues[i] != DashboardNumberRuleType.None) {
						string title = ConvertNumberRuleTypeToString(ssasNumberRuleTypeValues[i]);
						popupItems.Add(new CPPopupListItem(_contextId, null, 0, title, currentNumberRule == ssasNumberRuleTypeValues[i], title, action));
					}
				}
			}

            return popupItems;
        }
        
        /// <summary>
        /// Localized label of a filter's current rule, dispatching on filter type; XMLA filters use
        /// their rule object's type. Unsupported filters, and XMLA filters with a null or unknown
        /// rule, give null.
        /// </summary>
        public string ConvertRuleTypeToString(Filter filter)
        {
            if (filter is DateTimeFilter)
            {
                DateTimeFilter datetimeFilter = (DateTimeFilter)filter;
                return ConvertDateRuleTypeToString(datetimeFilter.RuleType);
            }
            else if (filter is TimeFilter)
            {
                TimeFilter timeFilter = (TimeFilter)filter;
                return ConvertTimeRuleTypeToString(timeFilter.RuleType);
            }
            else if(filter is XmlaDateFilter)
            {
                 XmlaDateFilter xmlaDateFilter = (XmlaDateFilter) filter;
                 return ConvertDateRuleTypeToString(xmlaDateFilter.RuleType);               
            }
            else if (filter is NumberFilter)
            {
                NumberFilter numberFilter = (NumberFilter)filter;
                return ConvertNumberRuleTypeToString(numberFilter.RuleType);
            }
            else if (filter is StringFilter)
            {
                StringFilter stringFilter = (StringFilter)filter;
                return ConvertStringRuleTypeToString(stringFilter.RuleType);
            }
            else if(filter is XmlaRegularFilter)
            {
                XmlaRegularFilter xmlaFilter = (XmlaRegularFilter)filter;
                
                if(xmlaFilter.FilterRule is XmlaNumberFilterRule)
                {
                    XmlaNumberFilterRule xmlaNumberFilter = (XmlaNumberFilterRule)xmlaFilter.FilterRule;
                    return ConvertNumberRuleTypeToString(xmlaNumberFilter.RuleType);
                }
                else if (xmlaFilter.FilterRule is XmlaStringFilterRule)
                {

                    XmlaStringFilterRule xmlaStringFilter = (XmlaStringFilterRule)xmlaFilter.FilterRule;
                    return ConvertStringRuleTypeToString(xmlaStringFilter.RuleType);
                }
            }
            
            return null;
        }

        /// <summary>
        /// Date rule of a date global filter, date-time filter or XMLA date filter; any other
        /// object gives None.
        /// </summary>
        public DashboardDateRuleType GetDateRuleTypeFromFilter(object filter)
        {
            if (filter is DateGlobalFilter)
            {
                return ((DateGlobalFilter)filter).RuleType;
            }
            else if (filter is DateTimeFilter)
            {
                return ((DateTimeFilter)filter).RuleType;
            }
            else if (filter is XmlaDateFilter)
            {
                return ((XmlaDateFilter)filter).RuleType;
            }
            return DashboardDateRuleType.None;
        }

		/// <summary>
		/// Applies a rule chosen by its localized label. For Filter types it also switches the
		/// filter to rule-based mode; the date global filter only has its rule type set.
		/// </summary>
		public void SetRuleTypeToFilter(object filter, string rule)
		{
			if (filter is DateGlobalFilter)
			{
				((DateGlobalFilter)filter).RuleType = ConvertStringToDateRuleType(rule);
			}
			else if (filter is DateTimeFilter)
			{
				DateTimeFilter df = (DateTimeFilter)filter;
				df.FilterType = DashboardFilterEnumType.RuleBased;
				df.RuleType = ConvertStringToDateRuleType(rule);
			}
			else if (filter is TimeFilter)
			{
				TimeFilter tf = (TimeFilter)filter;
				tf.FilterType = DashboardFilterEnumType.RuleBased;
				tf.RuleType = ConvertStringToTimeRuleType(rule);
            }
            else if (filter is XmlaDateFilter)
            {
				XmlaDateFilter xdf = (XmlaDateFilter)filter;
				xdf.FilterType = DashboardFilterEnumType.RuleBased;
				xdf.RuleType = ConvertStringToDateRuleType(rule);
            }
			else if (filter is NumberFilter)
            {
				NumberFilter nf = (NumberFilter)filter;
				nf.FilterType = DashboardFilterEnumType.RuleBased;
				nf.RuleType = ConvertStringToNumberRuleType(rule);
            }
            else if (filter is StringFilter)
            {
				StringFilter sf = (StringFilter)filter;
				sf.FilterType = DashboardFilterEnumType.RuleBased;
				sf.RuleType = ConvertStringToStringRuleType(rule);
            }
            else if (filter is XmlaRegularFilter)
            {
                XmlaRegularFilter xrf = (XmlaRegularFilter)filter;
                xrf.FilterType = DashboardFilterEnumType.RuleBased;

                // For XMLA regular filters the label is tried as a string rule first; only if that
                // gives None is it tried as a number rule, so a label shared by both lists is
                // taken as a string rule.
                DashboardStringRuleType strule = ConvertStringToStringRuleType(rule);

                DashboardNumberRuleType nrule = DashboardNumberRuleType.None;

                if (strule == DashboardStringRuleType.None)
                {
                    nrule = ConvertStringToNumberRuleType(rule);
                }

                // A number rule replaces the filter's rule object with a new XmlaNumberFilterRule
                // unless it already is one, which discards any string rule and its value.
                if (nrule != DashboardNumberRuleType.None)
                {
                    if (!(xrf.FilterRule is XmlaNumberFilterRule))
                    {
                        xrf.FilterRule = new XmlaNumberFilterRule();
                    }

                    XmlaNumberFilterRule nfr = (XmlaNumberFilterRule)xrf.FilterRule;
                    nfr.RuleType = nrule;
                }
                else
                {
                    // Otherwise the string path is taken, including when both lookups give None; a
                    // new string rule is created if needed and its rule set, possibly to None.
                    if (!(xrf.FilterRule is XmlaStringFilterRule))
                    {
                        xrf.FilterRule = new XmlaStringFilterRule();
                    }

                    XmlaStringFilterRule sfr = (XmlaStringFilterRule)xrf.FilterRule;
                    sfr.RuleType = strule;
                }
            }
        }

        /// <summary>
        /// True only when the chosen label converts to a custom range for a date-time, time or XMLA
        /// date filter; any other combination gives false.
        /// </summary>
        public bool DoesFilterRuleHaveDateInput(Filter filter, string rule)
        {
            if (filter is DateTimeFilter)
            {
                DateTimeFilter df = (DateTimeFilter)filter;

                DashboardDateRuleType currentSelection = ConvertStringToDateRuleType(rule);

                if (currentSelection == DashboardDateRuleType.Custom)
                {
                    return true;
                }
            }
            if (filter is TimeFilter)
            {
                TimeFilter tf = (TimeFilter)filter;

                // Time filters are matched against the time rules, so only the TimeRange label
                // counts as custom here.
                DashboardTimeRuleType currentSelection = ConvertStringToTimeRuleType(rule);

                if (currentSelection == DashboardTimeRuleType.Custom)
                {
                    return true;
                }
            }
            else if (filter is XmlaDateFilter)
            {
                XmlaDateFilter xdf = (XmlaDateFilter)filter;

                DashboardDateRuleType currentSelection = ConvertStringToDateRuleType(rule);

                if (currentSelection == DashboardDateRuleType.Custom)
                {
                    return true;
                }
            }
			 return false;
		}

        /// <summary>
        /// True when the chosen rule needs a typed value: number rules other than None and the two
        /// average rules, or any string rule except None; other filters give false.
        /// </summary>
        public bool DoesFilterRuleHaveNonDateInput(Filter filter, string rule)
        {
            if (IsNumericFilter(filter))
            {
                DashboardNumberRuleType currentSelection = ConvertStringToNumberRuleType(rule);

                // The average rules compare against a computed value, so they are left out of this
                // list and show no input field.
                if (currentSelection == DashboardNumberRuleType.Above_or_Equal_To || currentSelection == DashboardNumberRuleType.Above_Value ||
                        currentSelection == DashboardNumberRuleType.Below_or_Equal_To || currentSelection == DashboardNumberRuleType.Below_Value ||
                        currentSelection == DashboardNumberRuleType.Top_Items || currentSelection == DashboardNumberRuleType.Top_Percentage ||
                        currentSelection == DashboardNumberRuleType.Bottom_Items || currentSelection == DashboardNumberRuleType.Bottom_Percentage)
                {
                    return true;
                }
            }
            else if (IsStringFilter(filter))
            {
                DashboardStringRuleType currentSelection = ConvertStringToStringRuleType(rule);

                if (currentSelection != DashboardStringRuleType.None)
                {
                    return true;
                }
            }

            return false;
        }

		/// <summary>
		/// Current rule value as text for display in an editor: numbers are converted with
		/// NativeStringUtility, a missing number gives an empty string, string values are returned
		/// as stored, and unsupported filters give null.
		/// </summary>
		public string GetFilterRuleValue(Filter filter)
        {
            if (filter is NumberFilter)
			{
				NumberFilter nf = (NumberFilter)filter;
                if (!NativeNullableUtility.IsNullDouble(nf.Value))
				{
                    double v = NativeNullableUtility.UnwrapDouble(nf.Value);
					return NativeStringUtility.ConvertNumberToString(v);
				}
				return "";
            }
            else if (filter is StringFilter)
			{
				StringFilter sf = (StringFilter)filter;
				return sf.Value;
            }
            else if (filter is XmlaRegularFilter)
			{
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				if (xf.FilterRule is XmlaStringFilterRule)
				{
					XmlaStringFilterRule sfr = (XmlaStringFilterRule)xf.FilterRule;
					return sfr.Value;
				}
				else if (xf.FilterRule is XmlaNumberFilterRule)
				{
					XmlaNumberFilterRule nfr = (XmlaNumberFilterRule)xf.FilterRule;
					if (!NativeNullableUtility.IsNullDouble(nfr.Value)) {
						return NativeStringUtility.ConvertNumberToString(NativeNullableUtility.UnwrapDouble(nfr.Value));
					}
					return "";
				}
            }
			
			return null;
        }
		
		/// <summary>
		/// Raw nullable numeric value for number filters and XMLA number rules; everything else,
		/// including XMLA string rules, gives null.
		/// </summary>
		public double? GetNumericFilterRuleValue(Filter filter)
		{
			if (filter is NumberFilter)
			{
				NumberFilter nf = (NumberFilter)filter;
                return nf.Value;
			}
            
			if (filter is XmlaRegularFilter) 
			{
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				if (xf.FilterRule is XmlaNumberFilterRule) 
				{
					XmlaNumberFilterRule nfr = (XmlaNumberFilterRule)xf.FilterRule;
					return nfr.Value;
				}
			}

            return null;
        }

		/// <summary>
		/// Numeric when the filter is a NumberFilter or an XMLA filter whose current rule object is
		/// numeric; an XMLA filter with a null rule is not numeric.
		/// </summary>
		public bool IsNumericFilter(Filter filter)
		{

			if (filter is NumberFilter)
			{
				return true;
			}
			
			if (filter is XmlaRegularFilter) {
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				if (xf.FilterRule is XmlaNumberFilterRule)
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Same test for strings; an XMLA filter with no rule object is not treated as a string
		/// filter here, although popups show string rules for it.
		/// </summary>
		private bool IsStringFilter(Filter filter)
		{
			if (filter is StringFilter)
			{
				return true;
			}
			
			if (filter is XmlaRegularFilter)
			{
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				if (xf.FilterRule is XmlaStringFilterRule)
				{
					return true;
				}
			}

			return false;
		}

        /// <summary>
        /// Stores an editor's text back into the filter; null or empty text clears a numeric value
        /// to null instead of converting it.
        /// </summary>
        public void SetFilterRuleValue(Filter filter, string value)
		{
            if (filter is NumberFilter)
			{
				NumberFilter nf = (NumberFilter)filter;
				if (value == null || value.Length == 0)
				{
                    nf.Value = null;
				}
				else 
				{
                    nf.Value = NativeStringUtility.ConvertToDouble(value);
				}
            }
            else if (filter is StringFilter)
			{			
				StringFilter sf = (StringFilter)filter;
				sf.Value = value;
            }
            else if (filter is XmlaRegularFilter)
			{	
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				// An XMLA filter without a rule gets a string rule here, so setting a value on it
				// always stores text.
				if (xf.FilterRule == null) {
					xf.FilterRule = new XmlaStringFilterRule();
				}
				if (xf.FilterRule is XmlaStringFilterRule) 
				{
					XmlaStringFilterRule sfr = (XmlaStringFilterRule)xf.FilterRule;
					sfr.Value = value;
				}
				else if (xf.FilterRule is XmlaNumberFilterRule) 
				{
					XmlaNumberFilterRule nfr = (XmlaNumberFilterRule)xf.FilterRule;
					if (value == null || value.Length == 0)
					{
						nfr.Value = null;
					}
					else 
					{
						nfr.Value = NativeStringUtility.ConvertToDouble(value);
					}
				}
            }
        }
		
		/// <summary>
		/// Sets a numeric value directly; an XMLA filter whose rule is not numeric is left
		/// unchanged, as is any unsupported filter.
		/// </summary>
		public void SetNumericFilterRuleValue(Filter filter, double? value)
		{
            if (filter is NumberFilter) 
			{
				NumberFilter nf = (NumberFilter)filter;
                nf.Value = value;
            }
            else if (filter is XmlaRegularFilter) 
			{	
				XmlaRegularFilter xf = (XmlaRegularFilter)filter;
				if (xf.FilterRule is XmlaNumberFilterRule) 
				{
					XmlaNumberFilterRule nfr = (XmlaNumberFilterRule)xf.FilterRule;
					nfr.Value = value;
				}
            }
        }

        /// <summary>
        /// Stores a custom range on the matching filter type after converting both ends through
        /// GetUTCDateTime; GetDateRangeFromFilter converts date ranges back with GetLocalDateRange.
        /// </summary>
        public void SetDateRangeToFilter(object filter, DateTime? from, DateTime? to)
        {
			DateRange range = new DateRange();
			range.From = NativeDataLayerUtility.GetUTCDateTime(from);
			range.To = NativeDataLayerUtility.GetUTCDateTime(to);
            
			if (filter is DateGlobalFilter)
			{
				((DateGlobalFilter)filter).CustomDateRange = range;
			}
			else if (filter is DateTimeFilter)
			{
				((DateTimeFilter)filter).CustomDateRange = range;
			}
			else if (filter is TimeFilter)
			{
				((TimeFilter)filter).CustomTimeRange = range;
			}
			else if (filter is XmlaDateFilter)
			{
				((XmlaDateFilter)filter).CustomDateRange = range;
			}
        }
        
		/// <summary>
		/// Effective date range of a filter: the stored custom range converted to local time when
		/// the rule is Custom, otherwise the range computed for the named rule.
		/// </summary>
		public static DateRange GetDateRangeFromFilter(object filter)
		{
			DashboardDateRuleType ruleType = DashboardDateRuleType.None;
			DateRange dateInfo = null;
			
			if (filter is DateGlobalFilter)
			{
				DateGlobalFilter dateFilter = (DateGlobalFilter)filter;
				dateInfo = dateFilter.CustomDateRange;
				ruleType = dateFilter.RuleType;
			}
			else if (filter is DateTimeFilter) 
			{
				DateTimeFilter timeFilter = (DateTimeFilter)filter;
				dateInfo = timeFilter.CustomDateRange;
				ruleType = timeFilter.RuleType;
			}
			else if (filter is TimeFilter)
			{
				TimeFilter tf = (TimeFilter)filter;
				// Time filters return their stored range without conversion when Custom and null
				// for any other rule, bypassing the date rule logic below.
				if (tf.RuleType == DashboardTimeRuleType.Custom)
				{
					return tf.CustomTimeRange;
				}
				else
				{
					return null;
				}
			}
			else if (filter is XmlaDateFilter)
			{
				XmlaDateFilter dateFilter = (XmlaDateFilter)filter;
				dateInfo = dateFilter.CustomDateRange;
				ruleType = dateFilter.RuleType;
			}

            if (ruleType == DashboardDateRuleType.Custom)
			{
				return NativeDataLayerUtility.GetLocalDateRange(dateInfo);
			}
            
			// Unsupported objects reach here with the rule still None, so their result is whatever
			// FilterUtility computes for None.
			return GetDateRangeFromRuleType(ruleType);
		}

        /// <summary>
        /// Whether the spec already filters on fieldName: tabular specs need a field with that name
        /// and a non-null Filter, XMLA specs need a data filter with that unique name, other specs
        /// give false.
        /// </summary>
        public bool DataSpecContainsFilterForFieldName(DataSpec spec, string fieldName)
        {
            List<Field> fields = null;
            if (spec.IsTabular)
            {
                fields = ((TabularDataSpec)spec).Fields;
            }
            else if (spec.IsXmla)
            {
                return DashboardModelUtils.GetXmlaElement(((XmlaDataSpec)spec).DataFilters, fieldName) != null;
            }

            if (fields != null)
            {
                for (int i = 0; i < fields.Count; i++)
                {
                    Field field = fields[i];
                    if (field.FieldName.Equals(fieldName) && field.Filter != null)
                    {
                        return true;
                    }
                }
            }

            return false;
        }

		/// <summary>
		/// Exact-name lookup among a spec's active fields; related-table fields are not matched by
		/// their unaliased name.
		/// </summary>
		public static Field GetFieldForNameFromSpec(DataSpec spec, string fieldName)
        {
            return FindField(spec, fieldName, false);
        }

        /// <summary>
        /// Searches DashboardModelUtils.GetActiveFields for a tabular spec; null or non-tabular
        /// specs give null. The first exact name match wins, and when includeAdditionalTables is
        /// set a field with a table alias also matches by its name without that alias.
        /// </summary>
        private static Field FindField(DataSpec spec, string fieldName, bool includeAdditionalTables)
        {
			if (spec == null) 
			{
				return null;
			}

            Field field = null;
			if (spec.IsTabular)
			{
				List<Field> fields = DashboardModelUtils.GetActiveFields((TabularDataSpec)spec);
				for (int i = 0; i < fields.Count; i++)
				{
					field = fields[i];
					if (field.FieldName.Equals(fieldName))
					{
						return field;
					}
					//this is for fields added via datafilters from related tables
					else if (includeAdditionalTables && field.TableAlias != null && fieldName == DashboardModelUtils.FieldNameWithoutTableAlias(field))
					{
						return field;
					}
				}			
			}

			return null;
        }

        /// <summary>
        /// Removes only the first quick filter whose field name equals fieldName; a null list or no
        /// match leaves the spec unchanged.
        /// </summary>
        public void RemoveQuickFilter(TabularDataSpec spec, string fieldName)
        {
            int index = -1;

            int qfCount = (spec.QuickFilters == null) ? 0 : spec.QuickFilters.Count;

            for (int i = 0; i < qfCount; ++i)
            {
                QuickFilter qf = spec.QuickFilters[i];
                if ((qf.FieldName != null) && (qf.FieldName == fieldName))
                {
                    index = i;
                    break;
                }
            }

            if (index >= 0)
            {
                spec.QuickFilters.RemoveAt(index);
            }
        }

        /// <summary>
        /// XMLA dimension element from the spec's Filters list by unique name; null for a null or
        /// non-XMLA spec.
        /// </summary>
        public XmlaDimensionElement GetXmlaFilteredElementFromSpec(DataSpec spec, string uniqueName)
        {
			if (spec == null || !spec.IsXmla) 
			{
				return null;
			}
			else 
			{
				XmlaDataSpec xmlaSpec = (XmlaDataSpec)spec;
				return GetXmlaElement(xmlaSpec.Filters, uniqueName);
			}
        }

		/// <summary>
		/// Same lookup over the spec's DataFilters list, which is a separate list from Filters.
		/// </summary>
		public XmlaDimensionElement GetXmlaDataFilterFromSpec(DataSpec spec, string uniqueName)
		{
			if (spec == null || !spec.IsXmla) 
			{
				return null;
			}
			else 
			{
				XmlaDataSpec xmlaSpec = (XmlaDataSpec)spec;
				return GetXmlaElement(xmlaSpec.DataFilters, uniqueName);
			}
		}

		/// <summary>
		/// Linear search returning the first element whose UniqueName equals the given name by
		/// string value; a null list behaves as empty.
		/// </summary>
		private static XmlaDimensionElement GetXmlaElement(List<XmlaDimensionElement> list, string uniqueName) 
		{
			int count = (list == null) ? 0 : list.Count;
			for (int i = 0; i < count; ++i)
			{
				XmlaDimensionElement el = list[i];
				if (el.UniqueName == uniqueName)
				{
					return el;
				}
			}
			return null;
		}

        /// <summary>
        /// Resolves a field for a tabular global filter through its data spec; other filters give
        /// null.
        /// </summary>
        public Field GetFieldForNameFromFilter(GlobalFilter filter, string fieldName)
        {
            if (filter is TabularGlobalFilter)
            {
                return GetFieldForNameFromSpec(((TabularGlobalFilter)filter).DataSpec, fieldName);
            }

            return null;
        }

        /// <summary>
        /// Identifying name of a global filter's source: the selected field for tabular filters,
        /// the dimension unique name for XMLA filters, otherwise null.
        /// </summary>
        public string GetFilterFieldName(GlobalFilter filter)
        {
            if (filter is TabularGlobalFilter)
            {
                return ((TabularGlobalFilter)filter).SelectedFieldName;
            }
            else if (filter is XmlaGlobalFilter)
            {
                return ((XmlaGlobalFilter)filter).DimensionUniqueName;
            }

            return null;
        }

        /// <summary>
        /// Fields of a tabular spec; other specs give null, so callers must check before iterating.
        /// </summary>
        public static List<Field> GetFieldsFromSpec(DataSpec spec)
        {
            if (spec.IsTabular)
            {
                return ((TabularDataSpec)spec).Fields;
            }

            return null;
        }

		/// <summary>
		/// Popup items for the date, date-time and time fields only, in the list's order; a null
		/// list gives an empty popup.
		/// </summary>
		public CPList GetDateFilterFieldsForPopup (List<Field> filterFields, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
		{
			CPList popupItems = new CPList ();
			if (filterFields != null) 
			{
				for (int i = 0; i < filterFields.Count; i++) 
				{
					Field f = filterFields [i];
					if (f.FieldType == DashboardDataType.Date || f.FieldType == DashboardDataType.DateTime || f.FieldType == DashboardDataType.Time)
					{
						
						PathIcon icon = GetIconForDataType (f.FieldType);
						// isSelectedBlock is asked for each field to decide the selected mark;
						// without it nothing is marked.
						bool selected = isSelectedBlock != null ? isSelectedBlock.Invoke (f) : false;
						string displayName = DashboardModelUtils.GetFieldDisplayName (f);
						// The field is stored as the item's value and passed to itemClickedAction,
						// whose result is returned; with no action the click returns true.
						popupItems.Add (new CPPopupListItem (_contextId, icon, 0, displayName, selected, f, ThemeManager.Theme(_contextId).MediumHitSize, 
						delegate(object o)
						{
							if (itemClickedAction != null) 
							{
								return itemClickedAction.Invoke((Field)o);
							}
							return true;
						}));
					}
				}
			}
			return popupItems;
		}

        /// <summary>
        /// Same as GetDateFilterFieldsForPopup but for every field, with icons chosen by
        /// RVCatalogMetadataUtils from the field's type and display formatting.
        /// </summary>
        public CPList GetFilterFieldsForPopup(List<Field> filterFields, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
        {
            CPList popupItems = new CPList();
            if (filterFields != null)
            {
                for (int i = 0; i < filterFields.Count; i++)
                {
                    Field f = filterFields[i];
                    PathIcon icon = RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting (_contextId, f.FieldType, RVCatalogMetadataUtils.GetFieldDisplayFormatting (f));
                    bool selected = isSelectedBlock != null ? isSelectedBlock.Invoke(f) : false;

					string displayName = DashboardModelUtils.GetFieldDisplayName (f);
                    popupItems.Add(new CPPopupListItem(_contextId, icon, 0, displayName, selected, f, ThemeManager.Theme(_contextId).MediumHitSize, 
							delegate(object o)
							{ 
								if (itemClickedAction != null)
								{
									return itemClickedAction.Invoke((Field)o);
								} 
								return true;
							}));

                }
            }

            return popupItems;
        }

		/// <summary>
		/// Popup items for data source parameters; with dateFilter set only parameters whose mapped
		/// type is date-based are listed.
		/// </summary>
		public CPList GetFilterParametersForPopup(CPList parameters, bool dateFilter, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
		{
			CPList popupItems = new CPList();
			if (parameters != null)
			{
				for (int i = 0; i < parameters.Count; i++)
				{
					PropertyDescriptor param = (PropertyDescriptor)parameters[i];
					DashboardDataType type = MapParameterType(param.Type);
					if (!dateFilter || DashboardModelUtils.IsDateBasedDataType(type))
					{
						PathIcon icon = GetIconForDataType(type);
						bool selected = isSelectedBlock != null ? isSelectedBlock.Invoke(param) : false;

						string displayName = param.Name;
						popupItems.Add(new CPPopupListItem(_contextId, icon, 0, displayName, selected, param, ThemeManager.Theme(_contextId).MediumHitSize, 
						delegate(object o)
						{ 
							if (itemClickedAction != null)
							{
								// The click handler passes the parameter object through unchanged,
								// whereas the field popups cast it to Field first.
								return itemClickedAction.Invoke(o);
							} 
							return true;
						}));
					}
				}
			}
			return popupItems;
		}

		/// <summary>
		/// Maps parameter types onto dashboard data types: the three numeric kinds become Number
		/// and any type without a case becomes Text.
		/// </summary>
		public DashboardDataType MapParameterType(PropertyDescriptorType paramType)
		{
			switch (paramType)
			{
				case PropertyDescriptorType.Date:
					return DashboardDataType.Date;
				case PropertyDescriptorType.DateTime:
					return DashboardDataType.DateTime;
				case PropertyDescriptorType.Decimal:
				case PropertyDescriptorType.Float:
				case PropertyDescriptorType.Integer:
					return DashboardDataType.Number;
				case PropertyDescriptorType.String:
					return DashboardDataType.Text;
				case PropertyDescriptorType.Time:
					return DashboardDataType.Time;
				default:
					return DashboardDataType.Text;
			}
		}

        /// <summary>
        /// Field popup for a tabular spec; other specs give null rather than an empty list.
        /// </summary>
        public CPList GetFilterFieldsForPopupFromSpec(DataSpec spec, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
        {
            if (spec is TabularDataSpec)
            {
                return GetFilterFieldsForPopup(((TabularDataSpec)spec).Fields, itemClickedAction, isSelectedBlock);
            }
            
            return null;
        }

		public CPList GetDateFilterFieldsForPopupFromSpec (DataSpec spec, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
		{
			if (spec is TabularDataSpec)
			{
				return GetDateFilterFieldsForPopup(((TabularDataSpec)spec).Fields, itemClickedAction, isSelectedBlock);
			}
			return null;
		}

        /// <summary>
        /// Field popup for a global filter: the data spec fields for tabular filters, or two text
        /// fields for XMLA filters; any other filter gives an empty popup.
        /// </summary>
        public CPList GetFilterFieldsForPopupFromFilter(GlobalFilter filter, CancellableObjectBlock itemClickedAction, CancellableObjectBlock isSelectedBlock)
        {
            List<Field> filterFields = null;

            if (filter is TabularGlobalFilter)
            {
                filterFields = ((TabularGlobalFilter)filter).DataSpec.Fields;
            }

            if (filter is XmlaGlobalFilter)
            {
                // These synthetic fields carry the same column names used by GetKeyFieldName and
                // GetDisplayFieldName, so a pick here lines up with those lookups.
                Field captionField = new Field();
                Field uniqueField = new Field();
                captionField.FieldName = "MEMBER_CAPTION";
                captionField.FieldType = DashboardDataType.Text;
                uniqueField.FieldName = "MEMBER_UNIQUE_NAME";
                uniqueField.FieldType = DashboardDataType.Text;
                filterFields = new List<Field>();
                filterFields.Add(captionField);
                filterFields.Add(uniqueField);
            }

            return GetFilterFieldsForPopup(filterFields, itemClickedAction, isSelectedBlock);

        }

        /// <summary>
        /// Fields of a tabular global filter, optionally only those with a filter attached; a
        /// tabular filter without a spec gives null, while any other filter gives an empty list.
        /// </summary>
        public CPList GetGlobalFilterFields(GlobalFilter filter, bool fieldsWithFiltersOnly)
        {
            List<Field> filterFields = new List<Field>();

            if (filter is TabularGlobalFilter)
            {
                TabularGlobalFilter tabFilter = filter as TabularGlobalFilter;
                if (tabFilter.DataSpec == null)
                {
                    return null;
                }

                filterFields = tabFilter.DataSpec.Fields;
            }

            CPList toReturn = new CPList();
            for (int i = 0; i < filterFields.Count; i++)
            {
                Field f = filterFields[i];
                if (!fieldsWithFiltersOnly || f.Filter != null)
                {
                    toReturn.Add(f);
                }
            }

            return toReturn;
        }

        /// <summary>
        /// Selecting a field on a tabular global filter also retitles the filter with the field's
        /// display name; other filter types are unchanged.
        /// </summary>
        public void SetSelectedFieldToGlobalFilter(GlobalFilter filter, Field field)
        {
            if (filter is TabularGlobalFilter)
            {
                TabularGlobalFilter tgf = (TabularGlobalFilter)filter;
                tgf.SelectedFieldName = field.FieldName;
                tgf.Title = DashboardModelUtils.GetFieldDisplayName(field, false);
            }
        }

        /// <summary>
        /// True when a tabular global filter's selected field has the same name as field; no
        /// selection or another filter type gives false.
        /// </summary>
        public bool IsGlobalFilterFieldSelected(GlobalFilter filter, Field field)
        {
            if (filter is TabularGlobalFilter)
            {
                TabularGlobalFilter tgf = (TabularGlobalFilter)filter;
                if (tgf.SelectedFieldName == null)
                {
                    return false;
                }
                return tgf.SelectedFieldName.Equals(field.FieldName);
            }
            return false;
        }

        /// <summary>
        /// Builds the binding that connects a widget to a global filter, or returns null when the
        /// widget has a resource spec or no suitable field exists. Tabular filters bind a matching
        /// field with IsEqual and date filters bind a date field with WithinRange.
        /// </summary>
        public static Binding CreateWidgetToGlobalFilterBinding(Infragistics.ReportPlus.DashboardModel.Widget widget, GlobalFilter filter)
        {
			if (widget.DataSpec is ResourceDataSpec)
			{
				return null;
			}

            if (filter is TabularGlobalFilter)
            {
                Binding binding = new Binding();

                DataBasedGlobalFilterBindingTarget target = new DataBasedGlobalFilterBindingTarget();
                target.GlobalFilterFieldName = ((TabularGlobalFilter)filter).SelectedFieldName;
                target.GlobalFilterId = filter.Id;
                binding.Target = target;
                binding.Operator = DashboardGlobalFilterBindingOperatorType.IsEqual;

                // Related-table lookup is enabled so a widget field with a table alias can match
                // the filter's field by its unaliased name; the source then uses the widget's own
                // field name.
                Field field = FindField(widget.DataSpec, target.GlobalFilterFieldName, true);
                if (field == null)
                {
                    return null;
                }

                FieldBindingSource source = new FieldBindingSource();
                source.FieldName = field.FieldName;
                binding.Source = source;

                return binding;
            }
			else if (filter is DateGlobalFilter)
			{
                DateGlobalFilter dateFilter = (DateGlobalFilter)filter;
				Binding binding = new Binding();
				DateGlobalFilterBindingTarget target = new DateGlobalFilterBindingTarget();
				// The date filter's title is used as the target field name and its id as the
				// filter id.
				target.GlobalFilterFieldName = filter.Title;
				binding.Target = target;
                target.GlobalFilterId = dateFilter.Id;
                binding.Operator = DashboardGlobalFilterBindingOperatorType.WithinRange;

				FieldBindingSource source = new FieldBindingSource();
				Field dateField = null;
				// Visualization columns with a date, date-time or time display type and a tabular
				// field come first; the first such column is bound.
				CPList allColumns = widget.VisualizationDataSpec.GetAllColumns();
				for(int k = 0; k < allColumns.Count; k++)
				{
					Infragistics.ReportPlus.DashboardModel.BaseColumnSpec item = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)allColumns[k];
					if(item.DisplayType == Infragistics.ReportPlus.DashboardModel.DashboardDataType.Date ||
					   item.DisplayType == Infragistics.ReportPlus.DashboardModel.DashboardDataType.DateTime ||
						   item.DisplayType == Infragistics.ReportPlus.DashboardModel.DashboardDataType.Time)
					{
						if(item.TabularField != null)
						{
							dateField = item.TabularField;
							source.FieldName = dateField.FieldName;
							break;
						}
					}
				}
				// Fallback to the first Date or DateTime field of a tabular spec; Time fields are
				// accepted by the column pass above but not here.
				if(dateField == null && widget.DataSpec.IsTabular)
				{
					List<Field> fields = GetFieldsFromSpec(widget.DataSpec);
					for(int j = 0; j < fields.Count; j++)
					{
						Field f = fields[j];
						if(f.FieldType == Infragistics.ReportPlus.DashboardModel.DashboardDataType.Date
						   || f.FieldType == Infragistics.ReportPlus.DashboardModel.DashboardDataType.DateTime)		
						{
							source.FieldName = f.FieldName;
							dateField = f;
							break;
						}
					}
				}
				
				// With no date field found the partly built binding is dropped and null returned.
				if(dateField == null) 
				{
					return null;
				}
				
				binding.Source = source;

				return binding;
			}

            return null;
        }

        /// <summary>
        /// Replaces the widget's binding list with a list from GetBindingsExcludingFilter for this
        /// filter's id, which removes every binding to it, including a second range binding.
        /// </summary>
        public static void DisconnectWidgetFromGlobalFilter(Infragistics.ReportPlus.DashboardModel.Widget widget, GlobalFilter filter)
        {
            widget.DataSpec.Bindings.Bindings = DashboardModelUtils.GetBindingsExcludingFilter(widget.DataSpec.Bindings.Bindings, filter.Id);
        }

        /// <summary>
        /// First binding whose target names this filter's id, or null. An absent Bindings container
        /// is created on the widget as a side effect.
        /// </summary>
        public static Binding GetBinding(Infragistics.ReportPlus.DashboardModel.Widget widget, GlobalFilter filter)
        {
            if (widget.DataSpec.Bindings == null)
            {
                widget.DataSpec.Bindings = new DataSpecBindings();
            }

            List<Binding> bindings = widget.DataSpec.Bindings.Bindings;
            for (int i = 0; i < bindings.Count; i++)
            {
                Binding binding = bindings[i];
                BindingTarget target = binding.Target;
                if (target.GlobalFilterId != null && target.GlobalFilterId == filter.Id)
                {
                    return binding;
                }
            }

            return null;
        }

        /// <summary>
        /// Index of the first binding to the given filter id, or -1; it also creates an empty
        /// Bindings container when none exists.
        /// </summary>
        public static int GetBindingIndex(Infragistics.ReportPlus.DashboardModel.Widget widget, string globalFilterId)
        {
            if (widget.DataSpec.Bindings == null)
            {
                widget.DataSpec.Bindings = new DataSpecBindings();
            }

            List<Binding> bindings = widget.DataSpec.Bindings.Bindings;
            for (int i = 0; i < bindings.Count; i++)
            {
                Binding binding = bindings[i];
                BindingTarget target = binding.Target;
                if (target.GlobalFilterId != null && target.GlobalFilterId == globalFilterId)
                {
                    return i;
                }
            }

            return -1;
        }

        /// <summary>
        /// For date-range filters and crossfiltering. Append is used to support
        /// of both min and max values when one column is bound to a non-contiguous
        /// range-clause (AND -or- OR).
        /// </summary>
        public Binding GetSecondBinding(Infragistics.ReportPlus.DashboardModel.Widget widget, GlobalFilter filter)
        {
            // Unlike GetBinding, a missing container is not created here; null is returned
            // instead.
            if (widget.DataSpec.Bindings == null)
            {
                return null;
            }

            List<Binding> bindings = widget.DataSpec.Bindings.Bindings;
            // Counts matches so the first is skipped and the second returned; for bindings to f1,
            // f2 and f1 again, the third entry is returned for f1, and a filter with fewer than
            // two bindings gives null.
            int addedOne = 0;
            for (int i = 0; i < bindings.Count; i++)
            {
                Binding binding = bindings[i];
                BindingTarget target = binding.Target;
                if (target.GlobalFilterId != null && target.GlobalFilterId == filter.Id)
                {
                    if (addedOne > 0)
                    {
                        return binding;
                    }
                    else
                    {
                        addedOne++;
                    }
                }
            }

            return null;
        }
        
        /// <summary>
        /// Icon for a binding operator; operators without a branch give null.
        /// </summary>
        public PathIcon GetIconForBindingOperator(DashboardGlobalFilterBindingOperatorType type)
        {	
			if (type == DashboardGlobalFilterBindingOperatorType.WithinRange)
			{
				return EMIcons.Icons().GetBetweenIcon();
			}
			else if (type == DashboardGlobalFilterBindingOperatorType.Contains)
			{
				return EMIcons.Icons().GetContainsIcon();
			}
			else if (type == DashboardGlobalFilterBindingOperatorType.IsEqual)
			{
				return EMIcons.Icons().GetEqualsIcon();
			}
            
            return null;
        }
        
        /// <summary>
        /// Localized label for a binding operator; WithinRange is shown with the Between key, and
        /// unmatched operators give null.
        /// </summary>
        public string ConvertBindingOperatorToString(DashboardGlobalFilterBindingOperatorType type)
        {
            if (type == DashboardGlobalFilterBindingOperatorType.WithinRange)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Between);
			}
			else if (type == DashboardGlobalFilterBindingOperatorType.Contains)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Contains);
			}
            else if (type == DashboardGlobalFilterBindingOperatorType.IsEqual)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IsEqual);
            }

            return null;
        }

        /// <summary>
        /// Clones through IDashboardModelObject.Clone when the filter implements it; otherwise
        /// null.
        /// </summary>
        public static GlobalFilter CloneGlobalFilter(GlobalFilter filter)
        {
            if(filter is IDashboardModelObject)
            
            {
                return (GlobalFilter)((IDashboardModelObject)filter).Clone();
            }

            return null;
        }

        /// <summary>
        /// Copies a filter through the copy constructor of the first type test it passes, in the
        /// order written; unlisted types give null.
        /// </summary>
        public static Filter CloneFilter(Filter filter)
        {
            if(filter is DateTimeFilter)
            {
                return new DateTimeFilter((DateTimeFilter)filter);
            }
            else if(filter is TimeFilter)
            {
                return new TimeFilter((TimeFilter)filter);
            }
            else if(filter is XmlaDateFilter)
            {
                return new XmlaDateFilter((XmlaDateFilter)filter);
            }
            else if(filter is StringFilter)
            {
                return new StringFilter((StringFilter)filter);
            }
            else if(filter is NumberFilter)
            {
                return new NumberFilter((NumberFilter)filter);
            }
            else if(filter is XmlaRegularFilter)
            {
                return new XmlaRegularFilter((XmlaRegularFilter)filter);
            }

            return null;
        }

		/// <summary>
		/// Copies a widget filter reference: quick filters and the four XMLA element kinds use
		/// their copy constructors, and anything else gives null.
		/// </summary>
		public static object CloneFilterRef(object filterRef)
		{
			if(filterRef is QuickFilter)
			{
				return new QuickFilter((QuickFilter)filterRef);
			}
			else if(filterRef is XmlaDimensionElement)
			{
				XmlaDimensionElement element = (XmlaDimensionElement)filterRef;
				if(element is XmlaDimension)
				{
					return new XmlaDimension((XmlaDimension)filterRef);
				}
				else if(element is XmlaHierarchyLevel)
				{
					return new XmlaHierarchyLevel((XmlaHierarchyLevel)filterRef);
				}
				else if (element is XmlaHierarchy)
				{
					return new XmlaHierarchy((XmlaHierarchy)filterRef);
				}
				else if (element is XmlaSet)
				{
					return new XmlaSet((XmlaSet)filterRef);
				}
			}

			return null;
		}

		/// <summary>
		/// Widgets of the dashboard bound to the filter according to DashboardModelUtils, in
		/// dashboard order.
		/// </summary>
		public static CPList GetConnectedWidgetsForFilter(GlobalFilter filter, IDashboardDocument db)
		{
			CPList list = new CPList();
			for (int i = 0; i < db.Widgets.Count; i++)
			{
                Infragistics.ReportPlus.DashboardModel.Widget widget = (Infragistics.ReportPlus.DashboardModel.Widget)db.Widgets[i];
				if (DashboardModelUtils.IsWidgetBoundToGlobalFilter(widget, filter))
				{
					list.Add(widget);
				}
			}
			return list;
		}

		/// <summary>
		/// Widget named as the cross-filtering source of the filter, or null when no widget has
		/// that id.
		/// </summary>
		public static Infragistics.ReportPlus.DashboardModel.Widget GetMasterWidgetForCrossFilter(GlobalFilter filter, IDashboardDocument db)
		{
			int index = DashboardDocumentUtils.GetWidgetIndexById(db, filter.CrossFilteringSourceWidgetId);
			if (index >= 0) 
			{
				return (Infragistics.ReportPlus.DashboardModel.Widget)db.Widgets[index];
			}
			return null;
		}
		
		/// <summary>
		/// Adds the widgets bound to the main date global filter to widgetsUpdated, if the
		/// dashboard has that filter.
		/// </summary>
		public static void AddMainDateGlobalFilterConnectedWidgets(CPList widgetsUpdated, IDashboardDocument dashboard)
		{
			int index = dashboard.GetGlobalFilterIndex(DateGlobalFilter.MainDateGlobalFilterId);
			if (index >= 0)
			{
				CPList connectedWidgets = GetConnectedWidgetsForFilter((GlobalFilter)dashboard.GlobalFilters[index], dashboard);
				for (int j = 0; j < connectedWidgets.Count; j++) 
				{
					Infragistics.ReportPlus.DashboardModel.Widget widget = (Infragistics.ReportPlus.DashboardModel.Widget)connectedWidgets[j];
					// The Contains check keeps a widget already in the list from being added
					// twice.
					if (!widgetsUpdated.Contains(widget))
					{
						widgetsUpdated.Add(widget);
					}
				}
			}
		}

        /// <summary>
        /// Converts between flat and hierarchical snapshot types by creating the other type and
        /// copying the shared fields onto it.
        /// </summary>
        public GlobalHierarchicalFilterSnapshot ConvertToHierarchicalSnapshot(GlobalFilterSnapshot snapshot)
        {
            GlobalHierarchicalFilterSnapshot newSnapshot = new GlobalHierarchicalFilterSnapshot();
            this.CopySnapshotProperties(snapshot, newSnapshot);

            return newSnapshot;
        }

        public GlobalFilterSnapshot ConvertToNonHierarchicalSnapshot(GlobalHierarchicalFilterSnapshot snapshot)
        {
            GlobalFilterSnapshot newSnapshot = new GlobalFilterSnapshot();
            this.CopySnapshotProperties(snapshot, newSnapshot);

            return newSnapshot;
        }

        /// <summary>
        /// Assigns each listed field from one snapshot to the other; identifier is not among them,
        /// so the copy does not match the source in RemoveSnapshot or ReplaceSnapshot unless its
        /// identifier is set elsewhere.
        /// </summary>
        public void CopySnapshotProperties(FilterInfoSnapshot from, FilterInfoSnapshot to)
        {
            to.allItemsSelected = from.allItemsSelected;
            to.allowEmptySelection = from.allowEmptySelection;
            to.allowMultipleSelection = from.allowMultipleSelection;
            to.colSpec = from.colSpec;
            to.dashboard = from.dashboard;
            to.dateRange = from.dateRange;
            // The filter is moved through GetFilter and SetFilter rather than a field, so any
            // logic in those accessors runs.
            to.SetFilter(from.GetFilter());
            to.filterIndex = from.filterIndex;
            to.originalIndex = from.originalIndex;
            to.filterName = from.filterName;
            to.filterRangeText = from.filterRangeText;
            to.hasHierarchy = from.hasHierarchy;
            to.isDateFilter = from.isDateFilter;
            to.isTimeFilter = from.isTimeFilter;
            to.isDynamic = from.isDynamic;
            to.isGlobalFilter = from.isGlobalFilter;
            to.isInEditMode = from.isInEditMode;
            to.previouslySelectedItem = from.previouslySelectedItem;
            to.selectedFilterValues = from.selectedFilterValues;
            to.showSelectedItemsOnly = from.showSelectedItemsOnly;
            to.themeId = from.themeId;
            to.useApplicationTheme = from.useApplicationTheme;
            to.useDashboardBackground = from.useDashboardBackground;
            to.values = from.values;
            to.isLoaded = from.isLoaded;
            to.isTruncated = from.isTruncated;
            to.widget = from.widget;
        }

        /// <summary>
        /// Fiscal year start month from the column spec when present, otherwise from a quick filter
        /// snapshot's date-time filter; 0 when neither is available.
        /// </summary>
        public int GetDateFiscalYearStartMonth(FilterInfoSnapshot snapshot)
        {
            if (snapshot.colSpec != null)
            {
                return snapshot.colSpec.DateFiscalYearStartMonth;
            }

            if (snapshot is QuickFilterSnapshot)
            {
                var qfSnapshot = (QuickFilterSnapshot)snapshot;
                if (qfSnapshot.filterField != null && qfSnapshot.filterField.Filter != null
                    && qfSnapshot.filterField.Filter is DateTimeFilter)
                {
                    return ((DateTimeFilter)qfSnapshot.filterField.Filter).DateFiscalYearStartMonth;
                }
            }
            return 0;
        }

        /// <summary>
        /// Writes the month to the column spec and, independently, to a quick filter's date-time
        /// filter, so both are updated when both exist.
        /// </summary>
        public void SetDateFiscalYearStartMonth(FilterInfoSnapshot snapshot, int month)
        {
            if (snapshot.colSpec != null)
            {
                snapshot.colSpec.DateFiscalYearStartMonth = month;
            }

            if (snapshot is QuickFilterSnapshot)
            {
                var qfSnapshot = (QuickFilterSnapshot)snapshot;
                if (qfSnapshot.filterField != null && qfSnapshot.filterField.Filter != null
                    && qfSnapshot.filterField.Filter is DateTimeFilter)
                {
                    ((DateTimeFilter)qfSnapshot.filterField.Filter).DateFiscalYearStartMonth = month;
                }
            }
        }

        /// <summary>
        /// Localized aggregation label; any type without a branch is labelled Auto.
        /// </summary>
        public string ConvertAggregationToString(DashboardAggregationType type)
        {
            if (type == DashboardAggregationType.Average)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Avg);
            }
            else if (type == DashboardAggregationType.CountDistinct)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CountDistinct);
            }
            else if (type == DashboardAggregationType.CountNonEmpty)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CountNonEmpty);
            }
            else if (type == DashboardAggregationType.CountRows)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CountRows);
            }
            else if (type == DashboardAggregationType.Max)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Max);
            }
            else if (type == DashboardAggregationType.Min)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Min);
            }
            else if (type == DashboardAggregationType.StDev)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StDev);
            }
            else if (type == DashboardAggregationType.Sum)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Sum);
            }
            else if (type == DashboardAggregationType.Variance)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Variance);
            }

            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Auto);
        }

        /// <summary>
        /// Removes the first snapshot whose non-null identifier equals the given snapshot's and
        /// returns its former index, or -1 when none matched.
        /// </summary>
        public int RemoveSnapshot(FilterInfoSnapshot snapshot, CPList snapshotList)
        {
            int indexToRemove = -1;
            for (int i = 0; i < snapshotList.Count; i++)
            {
                FilterInfoSnapshot cur = (FilterInfoSnapshot)snapshotList[i];
                if (cur.identifier != null && cur.identifier.Equals(snapshot.identifier))
                {
                    indexToRemove = i;
                    break;
                }
            }

            if (indexToRemove >= 0)
            {
                snapshotList.RemoveAt(indexToRemove);
            }
            return indexToRemove;
        }

        /// <summary>
        /// Removes the first element with the same unique name from the spec's Filters list.
        /// </summary>
        public void RemoveXmlaFilter(XmlaDataSpec spec, XmlaDimensionElement element)
        {
            RemoveXmlaElement(spec.Filters, element);
        }

		public void RemoveXmlaDataFilter (XmlaDataSpec spec, XmlaDimensionElement element)
		{
			RemoveXmlaElement (spec.DataFilters, element);
		}

		/// <summary>
		/// Replaces the matching data filter with a clone of element, so later changes to element
		/// do not reach the spec through this call.
		/// </summary>
		public void ReplaceXmlaDataFilter (XmlaDataSpec spec, XmlaDimensionElement element)
		{
			List<XmlaDimensionElement> list = spec.DataFilters;
			int index = GetXmlaElementIndex (list, element);
			if (index >= 0) 
			{
				list[index] = (XmlaDimensionElement)((IDashboardModelObject)element).Clone ();
			}
		}
        
        /// <summary>
        /// Removes the first element whose unique name matches; no match leaves the list unchanged.
        /// </summary>
        private static void RemoveXmlaElement(List<XmlaDimensionElement> list, XmlaDimensionElement element)
        {
			int index = GetXmlaElementIndex (list, element);
			if (index >= 0) 
			{
				list.RemoveAt (index);
			}
        }

		/// <summary>
		/// Index of the first element whose non-null UniqueName equals element's; entries without a
		/// unique name are never matched.
		/// </summary>
		private static int GetXmlaElementIndex(List<XmlaDimensionElement> list, XmlaDimensionElement element)
		{
			int size = list.Count;
			for (int i = 0; i < size; ++i)
			{
				XmlaDimensionElement el = list[i];
				if (el.UniqueName != null && el.UniqueName == element.UniqueName)
				{
					return i;
				}
			}
			return -1;
		}

        /// <summary>
        /// Puts filter in place of the entry with the same non-null Id; with no match the list is
        /// unchanged and filter is not added.
        /// </summary>
        public void ReplaceGlobalFilter(CPList filterList, GlobalFilter filter)
        {
            int indexToReplace = -1;
            for (int i = 0; i < filterList.Count; i++)
            {
                GlobalFilter cur = (GlobalFilter)filterList[i];
                if (cur.Id != null && cur.Id.Equals(filter.Id))
                {
                    indexToReplace = i;
                    break;
                }
            }

            if (indexToReplace != -1)
            {
                filterList[indexToReplace] = filter;
            }
        }

        /// <summary>
        /// Puts newSnapshot at the position of the snapshot with the same identifier and returns
        /// that index, or -1 without adding it.
        /// </summary>
        public int ReplaceSnapshot(FilterInfoSnapshot newSnapshot, CPList snapshotList)
        {
            int indexToReplace = -1;
            for (int i = 0; i < snapshotList.Count; i++)
            {
                FilterInfoSnapshot cur = (FilterInfoSnapshot)snapshotList[i];
                if (cur.identifier != null && cur.identifier.Equals(newSnapshot.identifier))
                {
                    indexToReplace = i;
                    break;
                }
            }

            if (indexToReplace != -1)
            {
                snapshotList[indexToReplace] = newSnapshot;
            }
            return indexToReplace;
        }

        /// <summary>
        /// Resets each dynamic snapshot from startIndex to the end and returns the ones reset, in
        /// list order.
        /// </summary>
        public CPList ResetDynamicFilters(CPList snapshotList, int startIndex)
        {
            CPList toReturn = new CPList();
            for (int i = startIndex, count = snapshotList.Count; i < count; i++)
            {
                FilterInfoSnapshot snapshot = (FilterInfoSnapshot)snapshotList[i];
                if (snapshot.isDynamic)
                {
                    snapshot.ResetFilter();
                    toReturn.Add(snapshot);
                }
            }
            return toReturn;
        }

	    /// <summary>
	    /// Measure columns of the visualization spec that carry a filter; a null spec gives an
	    /// empty list.
	    /// </summary>
	    public CPList GetAggregatedFields(VisualizationDataSpec spec)
	    {
            CPList aggFields = new CPList();
	        if (spec != null)
	        {
                CPList measures = spec.GetAllMeasureColumns();

                for (int i = 0; i < measures.Count; i++)
                {
                    MeasureColumnSpec m = (MeasureColumnSpec)measures[i];
                    if (m.Filter != null)
                    {
                        aggFields.Add(m);
                    }
                }
            }

	        return aggFields;
	    }

        /// <summary>
        /// Sets the snapshot's summary text. Rule-based date filters show their rule label or, for
        /// a custom range, both dates; other filters show All, no selection, the single selected
        /// value's name, or a count.
        /// </summary>
        public void UpdateFilterRangeText(FilterInfoSnapshot snapshot, XmlaDataSpec xmlaSpec)
        {
            Filter filter = (Filter)snapshot.GetFilter();
            int numItems = 0;
            if (snapshot.isDateFilter && filter != null)
            {
                // Value-list date filters skip this block and are summarized by selection count
                // like any other filter.
                if (filter.FilterType == DashboardFilterEnumType.RuleBased ||
                        filter.FilterType == DashboardFilterEnumType.None)
                {
                    string ruleType = ConvertRuleTypeToString(filter);
                    // Custom is detected by comparing localized labels, so a time filter, whose
                    // custom label uses the TimeRange key, takes the plain-label path below.
                    if (ruleType == NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomDateRange))
                    {
                        if (snapshot.dateRange != null)
                        {
                            if (snapshot.dateRange.From != null)
                            {
                                if (snapshot.dateRange.To != null)
                                {
                                    string format = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilterSubtitleFormat);
                                    string start = DateUtility.GetStringForUTCDate(snapshot.dateRange.From.Value, format);
                                    string end = DateUtility.GetStringForUTCDate(snapshot.dateRange.To.Value, format);
                                    // The localized template's {0} and {1} placeholders are
                                    // replaced with the formatted start and end dates.
                                    string range = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilterCustomRangeSubtitle);
                                    range = NativeStringUtility.Replace(range, "{0}", start);
                                    range = NativeStringUtility.Replace(range, "{1}", end);
                                    snapshot.filterRangeText = range;
                                    return;
                                }
                            }
                        }
                        // A custom range missing either end shows no text at all.
                        snapshot.filterRangeText = "";
                        return;
                    }
                    snapshot.filterRangeText = ruleType;
                    return;
                }
            }
            // The selection count comes from the filter itself for hierarchical or XMLA snapshots,
            // and otherwise from the quick filter snapshot's field filter; a null filter leaves
            // the count at 0.
            if (filter != null)
            {
                if (snapshot.hasHierarchy)
                {
                    numItems = filter.SelectedValues.Count;
                }
                else if (xmlaSpec != null)
                {
                    numItems = filter.SelectedValues.Count;
                }
                else
                {
                    numItems = ((QuickFilterSnapshot)snapshot).filterField.Filter.SelectedValues.Count;
                }
            }

            // All takes priority over the count, so a fully selected filter never shows a number.
            if (snapshot.allItemsSelected)
            {
                snapshot.filterRangeText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.All);
            }
            else if (numItems == 0)
            {
                snapshot.filterRangeText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoSelection);
            }
            else if (numItems == 1)
            {
                FilterValue selected;
                if (snapshot.hasHierarchy)
                {
                    selected = filter.SelectedValues[0];
                }
                else if (xmlaSpec != null)
                {
                    selected = filter.SelectedValues[0];
                }
                else
                {
                    selected = ((QuickFilterSnapshot)snapshot).filterField.Filter.SelectedValues[0];
                }

                // One selection shows its name, except that a DateTime value is formatted with the
                // field's type instead.
                snapshot.filterRangeText = selected.Name;
                if (selected.Value is DateTime)
                {
                    snapshot.filterRangeText = GetFieldValueText(snapshot.GetFilterField().FieldType, selected.Value);
                }
            }
            else
            {
                // Several selections show the count and the localized word, for example 3 followed
                // by the lower-case selected label.
                snapshot.filterRangeText = numItems.ToString() + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerSelected);
            }
        }

		/// <summary>
		/// Overload that counts items rather than results.
		/// </summary>
		public string GetHeaderCellValueCountString(int count, bool moreValues)
		{
			return this.GetHeaderCellValueCountString (count, moreValues, false);
		}
		
		/// <summary>
		/// Builds a count label such as the number, an optional plus sign and the localized
		/// singular or plural word.
		/// </summary>
		public string GetHeaderCellValueCountString(int count, bool moreValues, bool isResult)
        {
            string singular = isResult ? EMLocalizationKeys.ResultLowerCase : EMLocalizationKeys.LowerItem;
            string plural = isResult ? EMLocalizationKeys.ResultsLowerCase : EMLocalizationKeys.LowerItems;
            // Only a count of exactly 1 is singular; 0 uses the plural key.
            string itemsKey = count == 1 ? singular : plural;
			
            // With moreValues set, 50 becomes "50+" followed by the plural word, signalling that
            // more values exist than were counted.
            string plus = moreValues ? "+" : "";
            return count + plus + " " + NativeEMLocalizeUtil.Localize(itemsKey);
        }

		/// <summary>
		/// All selected and show-selected-only each have their own label; otherwise the number of
		/// selected values is followed by the localized selected word.
		/// </summary>
		public string GetHeaderCellSelectedItemsCountString(FilterInfoSnapshot snapshot)
		{
			if (snapshot.allItemsSelected)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerAllSelected);
			}
			else if (snapshot.showSelectedItemsOnly)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerShowAll);
			}
			else
			{
				return snapshot.selectedFilterValues.Count + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerSelected);
			}
		}

		/// <summary>
		/// Finds the dashboard data source for a global filter by the data source id of its tabular
		/// spec item or XMLA item; other filters give null.
		/// </summary>
		private BaseDataSource GetDataSource(IDashboardDocument dashboard, GlobalFilter filter)
		{
			if (filter is TabularGlobalFilter)
			{
				TabularGlobalFilter tgf = filter as TabularGlobalFilter;
				TabularDataSpec spec = tgf.DataSpec;
				return dashboard.GetDataSource(spec.DataSourceItem.DataSourceId);
			}
			else if (filter is XmlaGlobalFilter)
			{
				XmlaGlobalFilter xgf = filter as XmlaGlobalFilter;
				return dashboard.GetDataSource(xgf.DataSourceItem.DataSourceId);
			}
			return null;
		}

		/// <summary>
		/// Shared builder for the three public global filter requests: creates the filter context,
		/// fills in required fields, selection mode, cache refresh, search term and expansion path,
		/// then sends the request to the data client for the filter's data source.
		/// </summary>
		private void GetGlobalFilterDataInternal(IDashboardDocument dashboard, CPList globalFilters, GlobalFilter filter, string searchTerm, bool onlySelectedValues, HierarchicalGlobalFilterValue valueToExpand, bool refresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			GlobalFilterContext context = DashboardDocumentUtils.CreateGlobalFilterContext(dashboard, globalFilters);
			
			// The filter must be a DataSourceBasedGlobalFilter, otherwise this cast throws
			// InvalidCastException.
			GlobalFilterDataRequest request = new GlobalFilterDataRequest((DataSourceBasedGlobalFilter)filter, context);

			// Required fields come from the dashboard for this filter id;
			// GetSelectedItemFromFilterResults later checks selections against them.
			request.RequiredFields = DashboardDocumentUtils.GetGlobalFilterRequiredFields(dashboard, filter.Id);
			request.ReturnSelectedValuesOnly = onlySelectedValues;
			request.CacheSettings.Refresh = refresh;
			if (searchTerm != null)
			{
				request.SearchTerm = searchTerm;
			}
			// The path is the value's ancestors in order followed by the value itself; a node with
			// two ancestors gives a three-entry path ending with that node.
			if (valueToExpand != null)
			{
				request.ExpansionPath = new List<GlobalFilterValue>();
				
				for(int i = 0; i < valueToExpand.Path.Count; i++)
				{
					request.ExpansionPath.Add(valueToExpand.Path[i]);
				}
				request.ExpansionPath.Add(valueToExpand);
			}
			// The request is sent asynchronously; nothing is returned, and results or errors reach
			// the caller only through dataReady and dataError.
			DataClientFactory.DataClient(GetDataSource(dashboard, filter), ContextId).GetGlobalFilterData(request, dataReady, dataError);
		}

		/// <summary>
		/// Overload that does not force a refresh of the schema.
		/// </summary>
		public void GetFilterSchema(IDataClientFactory dataClientFactory, IDashboardDocument db, BaseDataSourceItem dsItem, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetFilterSchema(dataClientFactory, db, dsItem, false, dataReady, dataError);
		}
		
		/// <summary>
		/// Unlike the other requests here, this uses the factory passed in by the caller rather
		/// than the static DataClientFactory.
		/// </summary>
		public void GetFilterSchema(IDataClientFactory dataClientFactory, IDashboardDocument db, BaseDataSourceItem dsItem, bool forceRefresh, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			BaseDataSource ds = db.GetDataSource(dsItem.DataSourceId);
			dataClientFactory.DataClient(ds).GetFilterSchema(db, dsItem, forceRefresh, dataReady, dataError);
		}

        /// <summary>
        /// Delegates straight to the data client chosen for the widget; isQuickFilter is passed
        /// through unchanged.
        /// </summary>
        public void GetFilterFieldValues(Infragistics.ReportPlus.DashboardModel.Widget widget, IDashboardDocument dashboard, string fieldName, bool isQuickFilter, ObjectBlock dataReady, DataLayerErrorBlock dataError)
        {
            DataClientFactory.DataClient(dashboard, widget).GetFilterFieldValues(widget, dashboard, fieldName, isQuickFilter, dataReady, dataError);
        }

		/// <summary>
		/// Loads XMLA dimensions and measures as editor field wrappers; with onlyDateDimensions
		/// set, hierarchies are fetched first to find the time dimensions, and only those
		/// dimensions are kept.
		/// </summary>
		public void LoadXmlaSchema(BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, DateTime? schemaVersion, bool onlyDateDimensions, ObjectBlock handler, ObjectBlock errorHandler)
		{
			if (onlyDateDimensions)
			{
				// The private overload runs inside the hierarchy callback, so the dimension
				// request is not issued until the time-dimension set is known.
				this.GetDimensionsWithDateHierarchies(ds, dsItem, schemaVersion, 
				delegate(object o)
				{ 
					this.LoadXmlaSchema(ds, dsItem, schemaVersion, (CPDictionary)o, handler, errorHandler); 
				},
				errorHandler);
			}
			else
			{			
				LoadXmlaSchema(ds, dsItem, schemaVersion, null, handler, errorHandler);
			}
        }

		/// <summary>
		/// Chains two requests: dimensions first, then measures, adding wrappers to one list so the
		/// handler receives dimensions followed by measures; an error from either request goes to
		/// errorHandler and the handler is not called.
		/// </summary>
		private void LoadXmlaSchema(BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, DateTime? schemaVersion, CPDictionary dimensionsFilter, ObjectBlock handler, ObjectBlock errorHandler)
		{
			CPList dimensionsAndMeasures = new CPList();

			IDataClient dataClient = DataClientFactory.DataClient(ds, ContextId);
			dataClient.GetDimensions(ds, dsItem, schemaVersion, 
			delegate(CPList dimensions)
			{
				// A null dimensionsFilter keeps every dimension.
				if (dimensionsFilter != null)
				{
					dimensions = FilterDimensions(dimensions, dimensionsFilter);
				}

				AddDimensions(dimensionsAndMeasures, dimensions, ds);

				// The measure request is started only after dimensions have been added, which
				// keeps dimensions ahead of measures in the result.
				dataClient.GetMeasures(ds, dsItem, schemaVersion, 
				delegate(CPList measures)
				{
					AddMeasures(dimensionsAndMeasures, measures, ds);
					handler.Invoke(dimensionsAndMeasures);
				}, 
				errorHandler);
			},
			delegate(ReportPlusError e)
			{
				errorHandler.Invoke(e);
			});
		}

		/// <summary>
		/// Keeps dimensions whose unique name is a key in filter, in their original order.
		/// </summary>
		private static CPList FilterDimensions(CPList dimensions, CPDictionary filter)
		{
			int size = dimensions.Count;
			CPList newList = new CPList();
			for (int i = 0; i < size; ++i)
			{
				XmlaDimension dim = (XmlaDimension) dimensions[i];
				if (filter.ContainsKey(dim.UniqueName))
				{
					newList.Add(dim);
				}
			}
			return newList;
		}
		
		/// <summary>
		/// Wraps each dimension with the data source's provider; each entry must be an
		/// XmlaDimension or the cast throws.
		/// </summary>
		private static void AddDimensions(CPList target, CPList dimensions, BaseDataSource ds)
		{
			int count = dimensions.Count;
			for (int i = 0; i < count; ++i)
			{
				target.Add(new RPEditorXMLADimensionFieldWrapper((XmlaDimension)dimensions[i], ds.Provider));
			}
		}
		
		/// <summary>
		/// Wraps each measure the same way; each entry must be an XmlaMeasure.
		/// </summary>
		private static void AddMeasures(CPList target, CPList measures, BaseDataSource ds)
		{
			int count = measures.Count;
			for (int i = 0; i < count; ++i)
			{
				target.Add(new RPEditorXMLAMeasureFieldWrapper((XmlaMeasure)measures[i], ds.Provider));
			}
		}

		// Hierarchies
		private void GetDimensionsWithDateHierarchies(BaseDataSource ds, Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem dsItem, DateTime? schemaVersion, ObjectBlock handler, ObjectBlock errorHandler)
		{
			// Requests the hierarchies and records the dimension unique name of every hierarchy in
			// a time dimension.
			DataClientFactory.DataClient(ds, ContextId).GetHierarchies(ds, dsItem, schemaVersion, null,
			delegate(CPList hierarchies)
			{
				CPDictionary dict = new CPDictionary();
				for (int i = 0, count = hierarchies.Count; i < count; ++i)
				{
					XmlaHierarchy hierarchy = (XmlaHierarchy)hierarchies[i];
					if (hierarchy.DimensionType == DashboardXmlaDimensionEnumType.Time)
					{
						// The name is both key and value, so several time hierarchies in the same
						// dimension collapse into one entry.
						dict[hierarchy.DimensionUniqueName] = hierarchy.DimensionUniqueName;
					}
				}
				handler.Invoke(dict);
			},
			delegate(ReportPlusError e)
			{
				errorHandler.Invoke(e);
			});
		}

        /// <summary>
        /// Shared builder for quick filter requests: wraps a QuickFilter or XMLA element with the
        /// widget and context, then sets search, expansion, cache age and selection mode before
        /// sending.
        /// </summary>
        private void GetQuickFilterDataInternal(IDashboardDocument dashboard, Infragistics.ReportPlus.DashboardModel.Widget widget, object filter, string searchTerm, HierarchicalFilterValue valueToExpand, DateTime? notOlderThan, bool returnSelectedValuesOnly, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			WidgetContext context = DashboardDocumentUtils.CreateWidgetContext(dashboard);
			
			QuickFilterDataRequest request;
			
			// Anything that is not a QuickFilter is cast to XmlaDimensionElement, which throws for
			// other types.
			if (filter is QuickFilter)
			{
				request = new QuickFilterDataRequest(widget, (QuickFilter)filter, context);
			}
			else
			{
				request = new QuickFilterDataRequest(widget, (XmlaDimensionElement)filter, context);
			}

			request.SearchTerm = searchTerm;
			if (valueToExpand != null)
			{
				// The value to expand is cast to FilterValue and its Value must be a string, or
				// the casts throw.
				request.ValueToExpand = (string)((FilterValue)valueToExpand).Value;
			}
			// Cache age is only set when given, otherwise the request's default cache settings are
			// kept.
			if (notOlderThan != null)
			{
				request.CacheSettings.NotOlderThan = notOlderThan;
			}
			request.ReturnSelectedValuesOnly = returnSelectedValuesOnly;
			DataClientFactory.DataClient(dashboard, widget).GetQuickFilterData(request, dataReady, dataError);
		}
		
		/// <summary>
		/// Full value request, optionally searched, expanded below a node or limited by cache age.
		/// </summary>
		public void GetQuickFilterData(IDashboardDocument dashboard, Infragistics.ReportPlus.DashboardModel.Widget widget, object filter, string searchTerm, HierarchicalFilterValue valueToExpand, DateTime? notOlderThan, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetQuickFilterDataInternal(dashboard, widget, filter, searchTerm, valueToExpand, notOlderThan, false, dataReady, dataError);
		}
		
		/// <summary>
		/// Selected-values-only request for an XMLA element, with no search and no cache age limit.
		/// </summary>
		public void GetQuickFilterSelectedPaths(IDashboardDocument dashboard, Infragistics.ReportPlus.DashboardModel.Widget widget, XmlaDimensionElement filter, HierarchicalFilterValue valueToExpand, ObjectBlock dataReady, DataLayerErrorBlock dataError)
		{
			this.GetQuickFilterDataInternal(dashboard, widget, filter, null, valueToExpand, null, true, dataReady, dataError);
		}

        /// <summary>
        /// Computes the widget's referenced fields and calls handler before returning, so the
        /// result is available synchronously.
        /// </summary>
        public void GetReferencedFields(Infragistics.ReportPlus.DashboardModel.Widget widget, ObjectBlock handler, StringBlock errorBlock)
        {
            List<Field> fields = DashboardModelUtils.GetReferencedFields(widget);
            handler.Invoke(fields);
        }


		/// <summary>
		/// Loads a widget's data and delivers it, or an error, to the caller's handlers; asset
		/// visualizations get a loaded resource instead of the data table.
		/// </summary>
		public void LoadWidgetData(Infragistics.ReportPlus.DashboardModel.Widget widget, IDashboardDocument dashboard, DateTime? notOlderThan, ObjectBlock successHandler, DataLayerErrorBlock errorHandler)
		{
			DataClientFactory.DataClient(dashboard, widget).LoadDataForWidget(dashboard, widget, null, false,
			delegate(IDataTableResult data)
			{
				// For asset visualizations the data is turned into a dashboard describing the
				// asset, and the resource of its first widget is then loaded.
				if (widget.VisualizationSettings is AssetVisualizationSettings)
				{
					DashboardModel dab = DashboardModelUtils.GetDashboardForAssetVisualization(data, widget);
					if (dab != null)
					{
						ResourceContext resourceContext = DashboardDocumentUtils.CreateResourceContext(dashboard);
						// The asset URL is read before the resource request so it can be attached
						// to the result together with the stream and content type.
						string assetUrl = DashboardModelUtils.GetAssetUrl(dab.Widgets[0]);
						DataLayerContextManager.Service().LoadResource(DataLayerContextManager.Context(ContextId),
						    new WidgetResourceRequest(dab.Widgets[0], resourceContext),
						    delegate(ResourceInfo info, NativeStreamableResource streamableResource)
						    {
							ResourceResult resource = new ResourceResult();
							resource.Stream = streamableResource.Stream;
							resource.ContentType = info.ContentType;
							resource.AssetUrl = assetUrl;
							
							// Each success and error path wraps the caller's handler in an
							// ExecutionBlock passed to ExecuteOnMainThread instead of invoking it
							// directly inside the data client callback.
							NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(delegate(){ successHandler.Invoke(resource); }));
						},
						delegate(ReportPlusError error)
						{	
							NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(delegate(){ errorHandler.Invoke(error); }));
					    });
					}
				}
				else
				{
					// Non-asset widgets receive the data table result itself.
					NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(delegate(){ successHandler.Invoke(data); }));
				}
			},
			delegate(ReportPlusError error)
			{	
				NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(delegate(){ errorHandler.Invoke(error); }));
			});

        }
     }
}
