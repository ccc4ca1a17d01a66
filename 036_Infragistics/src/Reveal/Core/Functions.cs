/*
 * Holds the function names of the expression language as string constants and gathers them into
 * one read-only list. Other code can refer to a function through a constant, and can test or
 * enumerate names against allFunctions. Each name is a plain upper-case string equal to its field
 * name. That is the form SqlDialectBuilder.SupportsFunction takes as its name argument.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Core
{
    public class Functions
    {
        /// <summary>
        /// Boolean constants and logical operators, including the conditional IF.
        /// </summary>
        public static readonly string TRUE = "TRUE";
        public static readonly string FALSE = "FALSE";

        public static readonly string IF = "IF";
        public static readonly string NOT = "NOT";
        public static readonly string AND = "AND";
        public static readonly string OR = "OR";

        /// <summary>
        /// Date arithmetic and construction names; the group continues below with date parts,
        /// current-moment, time-zone and timestamp names.
        /// </summary>
        public static readonly string DATETRUNC = "DATETRUNC";
        public static readonly string DATEDIFF = "DATEDIFF";
        public static readonly string DATEADD = "DATEADD";
        public static readonly string ENDOFMONTH = "ENDOFMONTH";
        public static readonly string DATE = "DATE";
        public static readonly string TIME = "TIME";

        public static readonly string HOUR = "HOUR";
        public static readonly string MINUTE = "MINUTE";
        public static readonly string SECOND = "SECOND";
        public static readonly string MILLISECOND = "MILLISECOND";
        public static readonly string DAY = "DAY";
        public static readonly string MONTH = "MONTH";
        public static readonly string YEAR = "YEAR";
        public static readonly string QUARTER = "QUARTER";
        public static readonly string SEMESTER = "SEMESTER";
        public static readonly string WEEKDAY = "WEEKDAY";
        public static readonly string WEEKNUM = "WEEKNUM";
        public static readonly string NOW = "NOW";
        public static readonly string TODAY = "TODAY";
        public static readonly string FYEAR = "FYEAR";
        public static readonly string FYEAR2 = "FYEAR2";
        public static readonly string FQUARTER = "FQUARTER";
        public static readonly string FSEMESTER = "FSEMESTER";
        public static readonly string FMONTH2 = "FMONTH2";
        public static readonly string MONTHNAME = "MONTHNAME";
        public static readonly string MONTHSHORTNAME = "MONTHSHORTNAME";
        public static readonly string APPLYTIMEZONE = "APPLYTIMEZONE";
        public static readonly string CURRENTTIMEZONE = "CURRENTTIMEZONE";
        public static readonly string DATEVALUE = "DATEVALUE";
        public static readonly string FORMATDATE = "FORMATDATE";
        public static readonly string DATETIMEFROMUNIXTS = "DATETIMEFROMUNIXTS";

        public static readonly string EMPTY = "EMPTY";

        /// <summary>
        /// Type tests and text functions; SORTINTERVAL is grouped with them here.
        /// </summary>
        public static readonly string ISEMPTY = "ISEMPTY";
        public static readonly string ISDATETIME = "ISDATETIME";
        public static readonly string ISDATE = "ISDATE";
        public static readonly string ISTIME = "ISTIME";
        public static readonly string ISNUMBER = "ISNUMBER";
        public static readonly string ISTEXT = "ISTEXT";
        public static readonly string TRIM = "TRIM";
        public static readonly string UPPER = "UPPER";
        public static readonly string LOWER = "LOWER";
        public static readonly string LEN = "LEN";
        public static readonly string FIND = "FIND";
        public static readonly string MID = "MID";
        public static readonly string REPLACE = "REPLACE";
        public static readonly string CONCATENATE = "CONCATENATE";
        public static readonly string SORTINTERVAL = "SORTINTERVAL";

        /// <summary>
        /// Numeric functions, including the random-number pair RAND and RANDBETWEEN.
        /// </summary>
        public static readonly string ABS = "ABS";
        public static readonly string EXP = "EXP";
        public static readonly string LOG = "LOG";
        public static readonly string LOG10 = "LOG10";
        public static readonly string SIGN = "SIGN";
        public static readonly string SQRT = "SQRT";
        public static readonly string TRUNC = "TRUNC";
        public static readonly string MOD = "MOD";
        public static readonly string RAND = "RAND";
        public static readonly string RANDBETWEEN = "RANDBETWEEN";

        /// <summary>
        /// The list holds the upper-case constants themselves. The readonly modifier keeps the
        /// static reference fixed, and the CPReadOnlyList field type narrows what callers are
        /// offered, although the object built is a CPList.
        /// </summary>
        public static readonly CPReadOnlyList allFunctions = new CPList { TRUE, FALSE, IF, NOT, AND, OR, DATETRUNC, DATEDIFF, ENDOFMONTH, DATE, TIME,
            HOUR, MINUTE, SECOND, MILLISECOND, DAY, MONTH, YEAR, QUARTER, SEMESTER, WEEKDAY, WEEKNUM, NOW, TODAY, FYEAR, FYEAR2, FQUARTER, FSEMESTER, FMONTH2, MONTHNAME, MONTHSHORTNAME, APPLYTIMEZONE, CURRENTTIMEZONE, DATEVALUE, FORMATDATE, DATETIMEFROMUNIXTS, EMPTY, ISEMPTY, ISDATETIME, ISDATE, ISTIME, ISNUMBER, ISTEXT, TRIM, UPPER, LOWER, LEN, FIND, MID, REPLACE, CONCATENATE, SORTINTERVAL, ABS, EXP, LOG, LOG10, SIGN, SQRT, TRUNC, MOD, RAND, RANDBETWEEN};
    }
}
