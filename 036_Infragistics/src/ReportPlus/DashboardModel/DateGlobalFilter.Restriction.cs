/*
 * Turns a date global filter's rule into concrete dates. Restriction maps each
 * DateGlobalFilterRuleType to a restriction object. CustomFieldFilter converts either the custom
 * range or the restriction's computed range into a Between filter whose end is inclusive to the
 * end of the day. ClearCache stores a freshly computed range in DateRange. The custom range and
 * the custom-range flag are kept in the property table, with defaults supplied on read, and
 * Restriction and CustomFieldFilter build new objects on every read.
 */
using System;
using System.Linq;
using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.Common.Filtering;
using Infragistics.ReportPlus.Dashboard.Filtering;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.Common.Dates;
using Infragistics.ReportPlus.Dashboard.Model.DataSourceBindings;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.Dashboards;
using Infragistics.ReportPlus.Common.Text;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Global filter that represents the dashboard Global Date Range.
	/// </summary>
	public class DateGlobalFilter
		: GlobalFilter
	{
		#region Properties

		/// <summary>
		/// Gets a CustomDateRange in the DateGlobalFilter.
		/// </summary>
		public DateRange CustomDateRange
		{
			get
			{
				// A missing range reads as an open range with both ends null, so callers never
				// receive null, even after null was assigned.
				return this.NonDefaultPropertyValues.SafeGet(CustomDateRangeProperty) as DateRange 
					?? new DateRange(null, null);
			}
			set
			{
                this.NonDefaultPropertyValues[CustomDateRangeProperty] = value;
			}
		}

		/// <summary>
		/// Gets the DateRangeRestriction specified within a DateGlobalFilter.
		/// </summary>
		public DateRangeRestriction Restriction
		{
			get
			{
				DateGlobalFilterRuleType rule = this.RuleType;
				// Every rule passes IncludeToday through. Single previous periods use PeriodCount
				// 1, and the multi-period rules take their count from the matching count property.
				switch (rule)
				{
					case DateGlobalFilterRuleType.Today:
						return new CurrentPeriodRestriction(PeriodUnit.Day, this.IncludeToday);
					case DateGlobalFilterRuleType.Yesterday:
						return new PreviousPeriodRestriction(PeriodUnit.Day, this.IncludeToday) { PeriodCount = 1 };
					case DateGlobalFilterRuleType.ThisWeek:
						return new CurrentPeriodRestriction(PeriodUnit.Week, this.IncludeToday);
					case DateGlobalFilterRuleType.PreviousWeek:
						return new PreviousPeriodRestriction(PeriodUnit.Week, this.IncludeToday) { PeriodCount = 1 };
					case DateGlobalFilterRuleType.ThisMonth:
						return new CurrentPeriodRestriction(PeriodUnit.Month, this.IncludeToday);
					case DateGlobalFilterRuleType.PreviousMonth:
						return new PreviousPeriodRestriction(PeriodUnit.Month, this.IncludeToday) { PeriodCount = 1 };
					case DateGlobalFilterRuleType.ThisQuarter:
						return new CurrentPeriodRestriction(PeriodUnit.Quarter, this.IncludeToday);
					case DateGlobalFilterRuleType.PreviousQuarter:
						return new PreviousPeriodRestriction(PeriodUnit.Quarter, this.IncludeToday) { PeriodCount = 1 };
					case DateGlobalFilterRuleType.ThisYear:
						return new CurrentPeriodRestriction(PeriodUnit.Year, this.IncludeToday);
					case DateGlobalFilterRuleType.Previous30Days:
						return new PreviousDaysRestriction(30, this.IncludeToday);
					case DateGlobalFilterRuleType.Previous60Days:
						return new PreviousDaysRestriction(60, this.IncludeToday);
					case DateGlobalFilterRuleType.Previous90Days:
						return new PreviousDaysRestriction(90, this.IncludeToday);
					case DateGlobalFilterRuleType.Previous120Days:
						return new PreviousDaysRestriction(120, this.IncludeToday);
					case DateGlobalFilterRuleType.PreviousYear:
						return new PreviousPeriodRestriction(PeriodUnit.Year, this.IncludeToday) { PeriodCount = 1 };
					case DateGlobalFilterRuleType.PreviousMonthsThroughToday:
                        // The two month variants differ only in the count property they read and
                        // in IncludeOnlyFullPeriods, which is false for the through-today rule and
                        // true for the through-end-of-previous rule. The year variants below
                        // follow the same pattern.
                        return new PreviousPeriodRestriction(PeriodUnit.Month, this.IncludeToday) { PeriodCount = this.PreviousMonthsThroughTodayCount, IncludeOnlyFullPeriods = false };
					case DateGlobalFilterRuleType.PreviousMonthsThroughEndOfPreviousMonth:
                        return new PreviousPeriodRestriction(PeriodUnit.Month, this.IncludeToday) { PeriodCount = this.PreviousMonthsThroughEndOfPreviousMonthCount, IncludeOnlyFullPeriods = true };
					case DateGlobalFilterRuleType.PreviousYearsThroughToday:
                        return new PreviousPeriodRestriction(PeriodUnit.Year, this.IncludeToday) { PeriodCount = this.PreviousYearsThroughTodayCount, IncludeOnlyFullPeriods = false };
					case DateGlobalFilterRuleType.PreviousYearsThroughEndOfPreviousYear:
                        return new PreviousPeriodRestriction(PeriodUnit.Year, this.IncludeToday) { PeriodCount = this.PreviousYearsThroughEndOfPreviousYearCount, IncludeOnlyFullPeriods = true };
					case DateGlobalFilterRuleType.Next30Days:
						return new NextDaysRestriction(30, this.IncludeToday);
					case DateGlobalFilterRuleType.Next60Days:
						return new NextDaysRestriction(60, this.IncludeToday);
					case DateGlobalFilterRuleType.Next90Days:
						return new NextDaysRestriction(90, this.IncludeToday);
					case DateGlobalFilterRuleType.Next120Days:
						return new NextDaysRestriction(120, this.IncludeToday);
					case DateGlobalFilterRuleType.CustomDateRange:
						// Missing ends become DateTime.MinValue and DateTime.MaxValue. Set ends
						// are cut to midnight with .Date, which drops any stored time of day.
						return new CustomDateRangeRestriction(this.CustomDateRange.From == null ? DateTime.MinValue : this.CustomDateRange.From.Value.Date, this.CustomDateRange.To == null ? DateTime.MaxValue : this.CustomDateRange.To.Value.Date);
					default:
						// Any rule not listed above, including a value outside the enum, throws
						// InvalidOperationException with a localized message.
						throw new InvalidOperationException(Strings.CannotConvertFilterRuleToDateRangeRestriction);
				}
			}
		}

		/// <summary>
		/// Gets the CustomFieldFilter describing the values of the global date filter.
		/// </summary>
		public CustomFieldFilter CustomFieldFilter
		{
			get
			{
				if (this.RuleType == DateGlobalFilterRuleType.CustomDateRange)
				{
					DateRange dateRange = this.CustomDateRange;
					DateTime dtFrom = dateRange.From ?? DateTime.MinValue;
					// The upper bound is stretched to the last millisecond of its day, so a To of
					// day D at 00:00 becomes D 23:59:59.999 and later rows on that day still fall
					// inside Between. The From end keeps its stored time.
					DateTime dtTo = (dateRange.To == null) ? DateTime.MaxValue : dateRange.To.Value.AddDays(1.0).AddMilliseconds(-1.0);
					return new CustomFieldFilter(FieldOperatorInfo.Between,
						new object[] { dtFrom, dtTo });
				}
				else
				{
					DateTime? dtFrom = null;
					DateTime? dtTo = null;

					// Other rules use the restriction's range for the dashboard's refresh
					// settings. A null range leaves both ends null.
					DateRangeResult range = this.Restriction.GetDateRange(this.Dashboard.RefreshSettings);
					if (range != null)
					{
						dtFrom = range.From;
						DateTime inclusiveTo = range.To;
						// MaxValue is left as a null upper end, because adding a day to it would
						// throw ArgumentOutOfRangeException.
						if (inclusiveTo != DateTime.MaxValue)
						{
							dtTo = inclusiveTo.AddDays(1.0).AddMilliseconds(-1.0);
						}
					}

					return new CustomFieldFilter(FieldOperatorInfo.Between,
						new object[] { dtFrom, dtTo });
				}
			}
		}

		/// <summary>
		/// Gets a read-only boolean specifying whether this global filter obtains its values from a data source.
		/// </summary>
		public sealed override bool UseDataSource
		{
			// Date filters never read their values from a data source, and the property is sealed
			// so subclasses cannot change that.
			get { return false; }
		}

		/// <summary>
		/// Gets the boolean representing if the dashboard's DateRange should be a custom DateRange.  This is used within the 
		/// designer when creating a default DateGlobalFilter.
		/// </summary>
		public bool UseCustomDateRange
		{
			get
			{
				bool useCustomDateRange;
				// The flag is kept as text, and a missing or unparsable value reads as false.
				if (bool.TryParse(this.NonDefaultPropertyValues.SafeGet(UseCustomDateRangeProperty) as string,
					out useCustomDateRange))
				{
					return useCustomDateRange;
				}

				return false;
			}
			set
			{
				// The flag is written in its Boolean text form so that the getter's bool.TryParse
				// can read it back.
				this.NonDefaultPropertyValues[UseCustomDateRangeProperty] = value.ToString(
					CultureExtensions.GetDashboardModelCulture().GetFormatInfo());
			}
		}
		#endregion //Properties

		#region Methods

		/// <summary>
		/// Clears the cache.
		/// </summary>
		/// <param name="settings">The refresh settings which should contain the longest timespan.</param>
		public override void ClearCache(IDashboardRefreshSettings settings)
		{
			// The base cache is cleared first, then DateRange is overwritten from Restriction,
			// which throws for any rule it does not map.
			base.ClearCache(settings);


			// Clearing the cache recomputes the filter's range from its own rule for these
			// settings.
			this.DateRange = this.Restriction.GetDateRange(settings);
		}

		#endregion //Methods
	}
}
