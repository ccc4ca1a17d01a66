/*
 * Holds a month's numeric details and lazily fills its long, short and month-and-year names from
 * CPDateTime for day 1 of Month and Year.
 */
using System;

namespace Infragistics
{
	public class CPMonthInfo
	{
		public int NumberOfDays;
		public int StartDayOfWeek;
		public int EndDayOfWeek;
		public int Month;
		public int Year;

		public String _longName = null;
		public String _shortName = null;
		String _monthAndYear = null;

		public String MonthAndYearString {
			get {
				Ensure();
				return _monthAndYear;
			}
		}

		public String Name {
			get {
				Ensure();
				return _longName;
			}
		}

		public String ShortName {
			get {
				Ensure();
				return _shortName;
			}
		}

		private void Ensure()
		{
			// Names are computed once; changing Month or Year afterward does not refresh them.
			if (_monthAndYear == null) {
				CPDateTime gregorianDate = CPDateTime.Create(Month, 1, Year);
				_monthAndYear = gregorianDate.MonthAndYearString;
				_longName = gregorianDate.MonthNameString;
				_shortName = gregorianDate.ShortMonthNameString;
			}
		}
	}
}
