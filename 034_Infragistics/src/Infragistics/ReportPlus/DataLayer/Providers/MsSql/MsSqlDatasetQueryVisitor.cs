/*
 * Translates the nodes of an analyzed dataset query plan into Transact-SQL text for Microsoft SQL
 * Server by overriding the base SQL visitor's per-function hooks. Most overrides first call
 * ProcessParameters to render the node's arguments as native strings, and return null when it
 * returns null; otherwise they splice those strings into a T-SQL expression. Where argument order
 * matters, the list is read with index 0 as the function's last argument. Simple one-to-one
 * mappings go through VisitFunctionWithName or VisitFunction, while date, time, concatenation,
 * logarithm, modulo and time zone functions build composite expressions. ApplyTimeZone and
 * DateDiff peek at the stack before ProcessParameters consumes it, to detect a constant string
 * argument.
 */
using Infragistics.ReportPlus.DataLayer.Api.Dataset;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Date;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    /// <summary>
    /// This visitor traverses the semantically analyzed and optimized query plan tree for the given dataset expression and
    /// creates a native expression to execute in the mssql server.
    /// </summary>
    public class MsSqlDatasetQueryVisitor : BaseSqlDatasetQueryVisitor
    {
        #region Public methods

        /// <summary>
        /// Creates a new dataset query visitor for a mssql server.
        /// </summary>
        /// <param name="context">The data layer engine context where the visitor will be executed.</param>
        public MsSqlDatasetQueryVisitor(IDataLayerContext context)
            : base(context)
        {
        }

        /// <summary>
        /// T-SQL joins strings with "+", and VisitConcatenate places this operator between its
        /// pieces.
        /// </summary>
        protected override string GetConcatenateOperator()
        {
            return "+";
        }
        #endregion // Public methods

        #region Protected overrides
        /// <summary>
        /// Builds one parenthesized T-SQL concatenation from all of the node's arguments, whatever
        /// their count.
        /// </summary>
        protected override string VisitConcatenate(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            // A null list means the parameters could not be rendered, so null is passed up to the
            // caller unchanged.
            if (nativeParameters == null)
            {
                return null;
            }

            int num = nativeParameters.Count;

            StringBuilder buffer = new StringBuilder();
            buffer.Append("(");
            // Walks the list from the highest index down, so arguments come out in call order. For
            // CONCAT(a, b) the list is [b, a] and the result is (CAST(ISNULL(a, '')  AS
            // VARCHAR(MAX)) + CAST(ISNULL(b, '')  AS VARCHAR(MAX))).
            for (int i = num - 1; i >= 0; i--)
            {
                //To avoid an error if one of the parameters is null we cast it to the string like this (null => '' and not null => not null)
                buffer.Append("CAST(ISNULL(" + nativeParameters[i] + ", '')  AS VARCHAR(MAX))");
                // The operator goes only between pieces, so none follows the piece at index 0,
                // which is emitted last.
                if (i > 0)
                {
                    buffer.Append(" " + this.GetConcatenateOperator() + " ");
                }
            }
            buffer.Append(")");

            return NativeDataLayerUtility.GetStringFromBuilder(buffer);
        }

        // Executes the node.
        private string VisitBooleanLogic(DatasetQueryFunctionNode node, Stack<object> stack, string operatorStr, DataLayerErrorBlock errorHandler)
        {
            // Mssql doesn't recognize the inner AND as a condition, it is a value, so it is not possible to use standard logic operations in case of && or ||. we need to convert the value to a condition to evaluate the result. ej: (UnitPrice > 12 AND UnitPrice < 15)=true
            return "(CASE WHEN " + this.VisitFunction(node, stack, "", operatorStr, "", errorHandler) + " THEN 1 ELSE 0 END)=1";
        }

        /// <summary>
        /// Routed through VisitBooleanLogic so the AND-joined operands become a CASE expression
        /// compared with 1, which can stand wherever a condition is expected.
        /// </summary>
        protected override string VisitAnd(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitBooleanLogic(node, stack, " AND ", errorHandler);
        }

        /// <summary>
        /// Same CASE-based wrapping as VisitAnd, with OR joining the operands.
        /// </summary>
        protected override string VisitOr(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitBooleanLogic(node, stack, " OR ", errorHandler);
        }

        /// <summary>
        /// Maps FIND to CHARINDEX, which takes the text to find and the text to search in the same
        /// order.
        /// </summary>
        protected override string VisitFind(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            int num = nativeParameters.Count;

            // Excel is FIND(TextToFind, TextToSearch, [Start]), CHARINDEX takes the first two in the same order
            // The optional start position is only supported when it is 1
            bool ignoreFirstParam;
            // With three arguments the start position is present and sits at index 0.
            if (num == 3)
            {
                // Only the rendered text "1" is accepted. Any other value or column, such as "2",
                // reports an error and returns null.
                if (nativeParameters[0] == null || !nativeParameters[0].Equals("1"))
                {
                    errorHandler(new ReportPlusError("Invalid parameter for FIND, only 1 is supported for the start position"));
                    return null;
                }

                ignoreFirstParam = true;
            }
            else
            {
                ignoreFirstParam = false;
            }

            StringBuilder builder = new StringBuilder();
            builder.Append("CHARINDEX(");

            bool first = true;
            // Emits from the highest index down. FIND('a', Name) has the list [Name, 'a'] and
            // yields CHARINDEX('a', Name).
            for (int i = num - 1; i >= 0; i-- /*this is the opposite order*/)
            {
                // The start position has already been validated as 1, so it is dropped from the
                // output.
                if (i == 0 && ignoreFirstParam)
                {
                    // skip the start position
                    continue;
                }

                // A flag rather than an index test decides where commas go, because the skipped
                // index 0 would otherwise leave a trailing comma.
                if (first)
                {
                    first = false;
                }
                else
                {
                    builder.Append(", ");
                }
                builder.Append(nativeParameters[i]);
            }

            builder.Append(")");

            return NativeDataLayerUtility.GetStringFromBuilder(builder);
        }

        /// <summary>
        /// Builds a DATETIME from up to six parts by joining them as text and casting the result.
        /// </summary>
        protected override string VisitDate(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            int num = nativeParameters.Count;

            // There is no constructor in MSSQL to create dates
            // so the parts are concatenated as y-m-d h:m:s and the result is cast to a date

            StringBuilder builder = new StringBuilder();

            builder.Append("CAST(");

            int pos = 0;
            // Parts are emitted from the highest index down, so year comes first. Six arguments y,
            // m, d, h, mi, s yield CAST(CONVERT(VARCHAR, y) + '-' + CONVERT(VARCHAR, m) + '-' +
            // CONVERT(VARCHAR, d) + ' ' + CONVERT(VARCHAR, h) + ':' + ... AS DATETIME). Three
            // arguments stop after the day.
            for (int i = num - 1; i >= 0 /*reverse order*/; i--)
            {
                // The separator depends on the position of the part being appended: positions 1
                // and 2 get '-', position 3 gets a space, and later positions get ':'.
                if (pos > 0)
                {
                    builder.Append(" + ");

                    // we only have 6 parameters so add a suitable separator
                    if (pos < 3)
                    {
                        builder.Append("'-'");
                    }
                    else if (pos == 3)
                    {
                        builder.Append("' '");
                    }
                    else
                    {
                        builder.Append("':'");
                    }

                    builder.Append(" + ");
                }

                // Each part is converted to VARCHAR so that "+" concatenates the parts instead of
                // adding them numerically.
                builder.Append("CONVERT(VARCHAR, ");
                builder.Append(nativeParameters[i]);
                builder.Append(")");

                ++pos;
            }

            builder.Append(" AS DATETIME)");

            return NativeDataLayerUtility.GetStringFromBuilder(builder);
        }

        /// <summary>
        /// Written as a comparison so it can stand where a T-SQL predicate is required.
        /// </summary>
        protected override string VisitTrue(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return "1=1";
        }
        /// <summary>
        /// A comparison that never holds, usable where a predicate is required.
        /// </summary>
        protected override string VisitFalse(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return "1=0";
        }

        protected override string VisitMonthName(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            // A second parameter is a locale, which DATENAME cannot take, so the call is reported
            // as unsupported.
            if (nativeParameters.Count > 1)
            {
                // There is no MonthName function with locale
                return UnsupportedFunctionWithName("Monthname with locale parameter", errorHandler);
            }

            // DATENAME with the month datepart returns the month's name as text rather than its
            // number.
            return "DATENAME(month, " + nativeParameters[0] + ")";
        }

        protected override string VisitLen(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "LEN", errorHandler);
        }

        /// <summary>
        /// Shared helper for the time-part functions. It uses only the first rendered parameter and
        /// inserts datePart unquoted as the DATEPART keyword, so VisitQuarter produces
        /// DATEPART(QUARTER, x).
        /// </summary>
        private string VisitDatePart(string datePart, DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            return "DATEPART(" + datePart + ", " + nativeParameters[0] + ")";
        }

        /// <summary>
        /// Index 0 holds the first month of the fiscal year and index 1 holds the date.
        /// </summary>
        protected override string VisitFiscalYear(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            StringBuilder buffer = new StringBuilder();

            string monthPart = nativeParameters[1];
            string firstMonthPart = nativeParameters[0];

            buffer.Append("CASE");

            // With a first month of 7, a date in August 2021 gives MONTH 8 >= 7 and yields 'FY
            // 2022'. A date in March 2021 falls through to 'FY 2021'.
            buffer.Append(" WHEN MONTH(" + monthPart + ") >= " + firstMonthPart + " THEN 'FY ' + CAST(YEAR(" + monthPart + ") + 1 AS VARCHAR)");
            buffer.Append(" ELSE 'FY ' + CAST(YEAR(" + monthPart + ") AS VARCHAR)");

            buffer.Append(" END");

            return NativeDataLayerUtility.GetStringFromBuilder(buffer);
        }

        protected override string VisitYear(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "YEAR", errorHandler);
        }

        protected override string VisitQuarter(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDatePart("QUARTER", node, stack, errorHandler);
        }

        protected override string VisitMinute(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDatePart("MINUTE", node, stack, errorHandler);
        }

        protected override string VisitSecond(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDatePart("SECOND", node, stack, errorHandler);
        }

        protected override string VisitMillisecond(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDatePart("MILLISECOND", node, stack, errorHandler);
        }

        protected override string VisitHour(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDatePart("HOUR", node, stack, errorHandler);
        }

        protected override string VisitTime(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);

            // A null list is treated as zero parameters, and null is returned.
            int num = nativeParameters == null ? 0 : nativeParameters.Count;

            if (num == 0)
            {
                return null;
            }

            // The hour is the first argument, found at the highest index. A missing minute or
            // second defaults to "0". TIME(9, 5) has the list [5, 9], giving hour 9, minute 5 and
            // second 0.
            string hour = nativeParameters[num - 1];
            string minute = num > 1 ? nativeParameters[num - 2] : "0";
            string second = num > 2 ? nativeParameters[num - 3] : "0";

            // There isn't a function in MSSQL to create time
            return "CAST(" +
                    "RIGHT('0' + " + hour + ", 2) + ':' + " +
                    "RIGHT('0' + " + minute + ", 2) + ':' + " +
                    "RIGHT('0' + " + second + ", 2) " +
                   "AS TIME)";
        }

        protected override string VisitMonth(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "MONTH", errorHandler);
        }

        protected override string VisitDay(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "DAY", errorHandler);
        }

        protected override string VisitReplace(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "REPLACE", errorHandler);
        }

        protected override string VisitMid(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "SUBSTRING", errorHandler);
        }

        protected override string VisitTrim(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // Passes a prefix and suffix so that the argument is wrapped in both LTRIM and RTRIM,
            // stripping spaces from each end.
            return this.VisitFunction(node, stack, "RTRIM(LTRIM(", ",", "))", errorHandler);
        }

        /// <summary>
        /// The argument is never rendered; the literal NULL is returned whatever the input.
        /// </summary>
        protected override string VisitEmpty(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // This isn't supported, since Is_empty(x) is equivalent to Is_Null(x), we'll use NULL
            return "NULL";
        }

        protected override string VisitExp(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "EXP", errorHandler);
        }

        protected override string VisitLog10(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitFunctionWithName(node, stack, "LOG10", errorHandler);
        }

        /// <summary>
        /// LOG with one argument is base 10. With two, the base is at index 0 and the number at
        /// index 1.
        /// </summary>
        protected override string VisitLog(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if (nativeParameters == null)
            {
                return null;
            }

            // The semantic analyzer resolves the function if there is only one, but we will support just in case
            if (nativeParameters.Count == 1)
            {
                // A single argument maps directly to LOG10.
                return "LOG10(" + nativeParameters[0] + ")";
            }
            else if (nativeParameters.Count > 1)
            {
                // Excel:  Log(number, base),      Example: =LOG(125,5) => 3
                // computed as LOG(number)/LOG(base)
                return "LOG(" + nativeParameters[1] + ")/LOG(" + nativeParameters[0] + ")";
            }
            else
            {
                // Reached only when the list is empty.
                errorHandler(new ReportPlusError("Wrong number of parameters for function LOG"));
                return null;
            }
        }

        protected override string VisitTrunc(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // ROUND with a nonzero third argument truncates instead of rounding: ROUND(2.7, 0, 1)
            // gives 2 and ROUND(-2.7, 0, 1) gives -2.
            return this.VisitFunction(node, stack, "ROUND(", ", ", ", 0, 1)", errorHandler);
        }

        protected override string VisitMod(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);

            // Any count other than two returns null without calling errorHandler.
            if ((nativeParameters == null ? 0 : nativeParameters.Count) != 2)
            {
                // semantic analyzer should have validate already but just in case
                return null;
            }

            // MSSQL "%" is the 'remainder' after division
            string op = "%";
            // Index 1 is the dividend and index 0 is the divisor. Both are cast to FLOAT and the
            // remainder is computed as dividend - divisor * truncated quotient, giving the same
            // result as % while also accepting operands that are not integers.
            string dividend = "CAST(" + nativeParameters[1] + " AS FLOAT)";
            string divisor = "CAST(" + nativeParameters[0] + " AS FLOAT)";
            // MOD(7.5, 2) gives 7.5 - 2 * ROUND(3.75, 0, 1) = 7.5 - 6 = 1.5. MOD(-7, 2) gives -7 -
            // 2 * (-3) = -1, so the sign follows the dividend.
            return "(" + dividend + " - " + divisor + " * ROUND(" + dividend + " / " + divisor + ", 0, 1))";
        }

        protected override string VisitRand(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // https://msdn.microsoft.com/en-us/library/ms177610.aspx
            return this.VisitFunctionWithName(node, stack, "RAND", errorHandler);
        }

        protected override string VisitRandBetween(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // Delegates to the base helper RandBetweenUsingRand.
            return this.RandBetweenUsingRand(node, stack, errorHandler);
        }

        /// <summary>
        /// Shares VisitDateValue, which chooses its output by the node's function name.
        /// </summary>
        protected override string VisitFormatDate(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            return this.VisitDateValue(node, stack, errorHandler);
        }

        protected override string VisitDateValue(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // Holds the indexes of parameters ProcessParameters may treat as optional: index 0
            // when there are two parameters and index 1 when there are three.
            var optionalParameters = new CPList();
            // mark the first parameter as optional when there are two parameters
            if (node.ParameterCount == 2)
            {
                optionalParameters.Add(0);
            }
            // mark the second parameter as optional when there are three parameters
            else if (node.ParameterCount == 3)
            {
                optionalParameters.Add(1);
            }
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler, optionalParameters);

            // ProcessParameters may return null
            int num = nativeParameters == null ? 0 : nativeParameters.Count;

            // Validate parameters
            if (num < 2 || num > 3)
            {
                // Only two or three parameters are accepted. A null list counts as zero and fails
                // here as well.
                errorHandler(new ReportPlusError("Wrong number of parameters for function " + node.FunctionName));
                return null;
            }

            string languageParameter = "";
            string formatParameter;
            string stringParameter;

            // With three parameters, index 0 is the language, index 1 the format and index 2 the
            // value. With two, there is no language.
            if (num == 3)
            {
                // A language rendered as an empty quoted literal becomes null, so no culture
                // argument is emitted.
                languageParameter = nativeParameters[0] == "''" ? null : nativeParameters[0];
                formatParameter = nativeParameters[1];
                stringParameter = nativeParameters[2];
            }
            else
            {
                formatParameter = nativeParameters[0];
                stringParameter = nativeParameters[1];
            }

            // Conversion style, only for DATEVALUE
            string convertExtraParams = "1";
            // For DATEVALUE the format must exactly match, case-sensitively, one of the patterns
            // below. Each pattern selects the CONVERT style number that parses that layout.
            if (NativeStringUtility.ToLowerInvariant(node.FunctionName) == "datevalue")
            {
                // Quotes are stripped from the rendered literal so that 'yyyy-MM-dd' compares as
                // yyyy-MM-dd and selects style 23.
                string actualFormat = NativeStringUtility.RegexReplace(formatParameter, "'", "");
                // https://docs.microsoft.com/en-us/sql/t-sql/functions/cast-and-convert-transact-sql
                if (actualFormat == "M/d/yy" || actualFormat == "MM/dd/yy") { convertExtraParams = "1"; }
                else if (actualFormat == "yy.mm.dd") { convertExtraParams = "2"; }
                else if (actualFormat == "dd/mm/yy") { convertExtraParams = "3"; }
                else if (actualFormat == "dd.mm.yy") { convertExtraParams = "4"; }
                else if (actualFormat == "dd-mm-yy") { convertExtraParams = "5"; }
                else if (actualFormat == "dd-MMM-yy") { convertExtraParams = "6"; }
                else if (actualFormat == "yy/MM/dd") { convertExtraParams = "11"; }
                else if (actualFormat == "MM/dd/yy HH:mm") { convertExtraParams = "20"; }
                else if (actualFormat == "yy/MM/dd HH:mm:ss.fff") { convertExtraParams = "21"; }
                else if (actualFormat == "M/d/yy h:mm:ss tt") { convertExtraParams = "22"; }
                else if (actualFormat == "yyyy-MM-dd") { convertExtraParams = "23"; }
                else if (actualFormat == "M/d/yyyy" || actualFormat == "MM/dd/yyyy") { convertExtraParams = "101"; }
                else if (actualFormat == "yyyy.mm.dd") { convertExtraParams = "102"; }
                else if (actualFormat == "dd/MM/yyyy") { convertExtraParams = "103"; }
                else if (actualFormat == "dd.mm.yyyy") { convertExtraParams = "104"; }
                else if (actualFormat == "dd-MM-yyyy") { convertExtraParams = "105"; }
                else if (actualFormat == "MM/dd/yyyy hh:mm tt") { convertExtraParams = "109"; }
                else if (actualFormat == "yyyy/MM/dd") { convertExtraParams = "111"; }
                else if (actualFormat == "yyyyMMdd") { convertExtraParams = "112"; }
                else if (actualFormat == "dd-MMM-yy h:mm:ss tt") { convertExtraParams = "113"; }
                else if (actualFormat == "yyyy-MM-dd HH:mm:ss") { convertExtraParams = "120"; }
                else if (actualFormat == "M/d/yyyy HH:mm:ss") { convertExtraParams = "121"; }
                else if (actualFormat == "yyyy-MM-ddThh:mm:ss.fffZ") { convertExtraParams = "127"; }
                else
                {
                    // An unmatched format reports the error, quoted as rendered, and returns null.
                    errorHandler(new ReportPlusError("Unsupported date format in " + node.FunctionName + " function: " + formatParameter));
                    return null;
                }
            }

            // Produces FORMAT(value, format), plus a culture argument when the language is not
            // blank.
            string formatDate = "FORMAT(" + stringParameter + ", " + formatParameter;
            formatDate += NativeStringUtility.IsNullOrWhiteSpace(languageParameter) ? ")" : ", " + languageParameter + ")";
            string returnString = null;
            // If is dateValue finally convert the string to a date
            if (NativeStringUtility.ToLowerInvariant(node.FunctionName) == "datevalue")
            {
                // DATEVALUE parses the value with the chosen style, e.g. CONVERT(DATETIME2, x, 23)
                // for the yyyy-MM-dd format.
                returnString = "CONVERT(DATETIME2, " + stringParameter + ", " + convertExtraParams + ")";
            }
            else if (NativeStringUtility.ToLowerInvariant(node.FunctionName) == "formatdate")
            {
                returnString = formatDate;
            }
            // Stays null for any other function name, and no error is reported.
            return returnString;
        }

        /// <summary>
        /// Reads the user's time zone from the "_userTimeZone" global variable, converts it with
        /// GetWindowsTimeZone and returns it as a quoted literal.
        /// </summary>
        protected override string VisitCurrentTimeZone(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            string timeZone = null;
            if (this.GlobalVariables != null
                && this.GlobalVariables.ContainsKey("_userTimeZone"))
            {
                string windowsTimeZone = NativeDataLayerUtility.GetWindowsTimeZone(this.GlobalVariables["_userTimeZone"] as string);
                if (windowsTimeZone != null)
                {
                    timeZone = "'" + windowsTimeZone + "'";
                }
            }
            // A missing variable or a failed conversion reports an error and returns null.
            if (timeZone == null)
            {
                errorHandler(new ReportPlusError("Was not possible to obtain current time zone"));
                return null;
            }
            return timeZone;
        }

        protected override string VisitApplyTimeZone(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // Peeked before ProcessParameters consumes the stack. The peeked node is the argument
            // that becomes index 0, the time zone.
            object peek = stack.Peek();
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if ((nativeParameters == null ? 0 : nativeParameters.Count) != 2)
            {
                errorHandler(new ReportPlusError("Wrong number of parameters for function ApplyTimeZone"));
                return null;
            }
            // Time zone validations
            string timeZone = null;
            // A constant string time zone is converted with GetWindowsTimeZone and quoted.
            if (peek is DatasetQueryConstantNode && ((DatasetQueryConstantNode)peek).Value is string)
            {
                timeZone = "'" + NativeDataLayerUtility.GetWindowsTimeZone(((DatasetQueryConstantNode)peek).Value as string) + "'";
            }
            else
            {
                // Otherwise the rendered expression is used as the time zone if it is non-empty.
                if (nativeParameters[0] != null && nativeParameters[0].Length > 0)
                {
                    timeZone = nativeParameters[0];
                }
                else
                {
                    errorHandler(new ReportPlusError("Only constant string values are supported for function ApplyTimeZone in time zone parameter"));
                    return null;
                }
            }
            if (timeZone == null)
            {
                errorHandler(new ReportPlusError("Was not possible to obtain appropiate time zone"));
                return null;
            }

            // AT TIME ZONE attaches the zone's offset for that instant, DATEPART(tz, ...) extracts
            // it in minutes, SWITCHOFFSET moves the value to that offset, and the result is cast
            // back to datetime.
            return " CAST( SWITCHOFFSET(" + nativeParameters[1] + ", datepart(tz, " + nativeParameters[1] + " at time zone " + timeZone + ")) as datetime ) ";
        }

        /// <summary>
        /// Requires exactly one parameter and maps it to EOMONTH, which returns the last day of
        /// that date's month.
        /// </summary>
        protected override string VisitEndOfMonth(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if ((nativeParameters == null ? 0 : nativeParameters.Count) != 1)
            {
                errorHandler(new ReportPlusError("Wrong number of parameters for function EndOfMonth"));
                return null;
            }

            string dateField = nativeParameters[0];
            return "EOMONTH(" + dateField + ")";
        }

        protected override string VisitDateDiff(DatasetQueryFunctionNode node, Stack<object> stack, DataLayerErrorBlock errorHandler)
        {
            // Store the peek parameter (Used for constant)
            object peek = stack.Peek();
            // Index 0 is the lapse code, and indexes 1 and 2 are the two dates, with index 2 the
            // first argument.
            List<string> nativeParameters = this.ProcessParameters(node, stack, errorHandler);
            if ((nativeParameters == null ? 0 : nativeParameters.Count) != 3)
            {
                errorHandler(new ReportPlusError("Wrong number of parameters for function DateDiff"));
                return null;
            }

            string nativeLapse;
            // Fectch the lapse value or set error
            if (peek is DatasetQueryConstantNode && ((DatasetQueryConstantNode)peek).Value is String)
            {
                // A constant lapse is taken from the node's raw value, without the quoting that
                // rendering would add.
                nativeLapse = ((DatasetQueryConstantNode)peek).Value.ToString();
            }
            else
            {
                if (nativeParameters[0] != null && nativeParameters[0].Length > 0)
                {
                    nativeLapse = nativeParameters[0];
                }
                else
                {
                    errorHandler(new ReportPlusError("Only constant string values are supported for function DateDiff in lapse parameter"));
                    return null;
                }
            }
            if (nativeLapse == null)
            {
                errorHandler(new ReportPlusError("Was not possible to obtain appropiate lapse"));
                return null;
            }

            // Upper-cased so that lapse codes match regardless of case, e.g. "dh" matches "DH".
            string lapse = nativeLapse.ToUpper();

            // Process wanted result from lapse
            if (lapse == "H")
            {
                // DATEDIFF counts hour boundaries from the first argument to the second. From
                // 08:00 to 10:00 the next day, this gives 26.
                return "DATEDIFF(hour," + nativeParameters[2] + "," + nativeParameters[1] + ")";
            }
            else if (lapse == "D")
            {
                // Integer division of the hour count, so 26 hours gives 1 day.
                return "DATEDIFF(hour," + nativeParameters[2] + "," + nativeParameters[1] + ") / 24";
            }
            else if (lapse == "DH")
            {
                // The hours left after whole days, so 26 hours gives 2.
                return "DATEDIFF(hour," + nativeParameters[2] + "," + nativeParameters[1] + ") % 24";
            }
            // Any other lapse code is reported with the error built by ExprFunctionNodeDatediff.
            errorHandler(ExprFunctionNodeDatediff.GetInvalidLapseError(nativeLapse));
            return null;
        }

        #endregion // Protected overrides
    }
}
