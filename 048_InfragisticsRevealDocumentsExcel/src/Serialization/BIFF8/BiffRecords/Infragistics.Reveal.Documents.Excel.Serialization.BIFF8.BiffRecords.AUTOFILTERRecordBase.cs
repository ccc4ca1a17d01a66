/*
 * Holds the dynamic filter type codes and the two date-period criterion values used by the
 * autofilter record classes. AUTOFILTER12Record matches the codes in groups with its case labels:
 * 0x01 and 0x02 for above and below average, 0x08 through 0x17 for periods relative to today, and
 * 0x18 through 0x27 for fixed quarters and months. No constant here covers 0x03 to 0x07.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal abstract class AUTOFILTERRecordBase : Biff8RecordBase
	{
		#region Constants
		public const int CFTNotCustom = 0x00;
		public const int CFTAboveAverage = 0x01;
		public const int CFTBelowAverage = 0x02;
		public const int CFTTomorrow = 0x08;
		public const int CFTToday = 0x09;
		public const int CFTYesterday = 0x0A;
		public const int CFTNextWeek = 0x0B;
		public const int CFTThisWeek = 0x0C;
		public const int CFTLastWeek = 0x0D;
		public const int CFTNextMonth = 0x0E;
		public const int CFTThisMonth = 0x0F;
		public const int CFTLastMonth = 0x10;
		public const int CFTNextQuarter = 0x11;
		public const int CFTThisQuarter = 0x12;
		public const int CFTLastQuarter = 0x13;
		public const int CFTNextYear = 0x14;
		public const int CFTThisYear = 0x15;
		public const int CFTLastYear = 0x16;
		public const int CFTYearToDate = 0x17;
		public const int CFT1stQuarter = 0x18;
		public const int CFT2ndQuarter = 0x19;
		public const int CFT3rdQuarter = 0x1A;
		public const int CFT4thQuarter = 0x1B;
		public const int CFT1stMonth = 0x1C;
		public const int CFT2ndMonth = 0x1D;
		public const int CFT3rdMonth = 0x1E;
		public const int CFT4thMonth = 0x1F;
		public const int CFT5thMonth = 0x20;
		public const int CFT6thMonth = 0x21;
		public const int CFT7thMonth = 0x22;
		public const int CFT8thMonth = 0x23;
		public const int CFT9thMonth = 0x24;
		public const int CFT10thMonth = 0x25;
		public const int CFT11thMonth = 0x26;
		public const int CFT12thMonth = 0x27;

		/// <summary>
		/// AUTOFILTER12Record.Save writes these two values as the &gt;= and &lt; criteria of any
		/// DatePeriodFilter.
		/// </summary>
		public const double DatePeriodFilterCondition1Value = 6.5012e-319;
		public const double DatePeriodFilterCondition2Value = 1.6643104e-316;

		#endregion //Constants
	}
}
