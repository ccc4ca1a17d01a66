/*
 * Builds SQL Server-dialect query text on top of the shared SQL query builder. The constructor
 * sets dialect flags and a time formatter. Date aggregation is rendered as T-SQL expressions that
 * truncate a column to the start of its bucket, first shifting it for fiscal years. Values and
 * identifiers are serialized with square-bracket delimiters, a fixed 2000-01-01 date for time
 * values and an N prefix for nvarchar strings.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    using System;
    using System.Collections.Generic;

    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Api.Contexts;
    using Infragistics.ReportPlus.DataLayer.Common;
    using Infragistics.ReportPlus.DataLayer.Engine;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;
    using Infragistics.ReportPlus.DataLayer.Providers.MsSql.Api;
    using Infragistics.ReportPlus.DataLayer.Util;

    public class MsSqlQueryBuilder : SqlBaseQueryBuilder
    {
        public MsSqlQueryBuilder(string tableName, List<Field> filtersList, DataLayer.IDataLayerContext dataLayerContext, DataLayer.IDataLayerRequestContext requestContext, SummarizationSpec summarization, DatasetMetadata metadata) 
            : base(tableName, filtersList, dataLayerContext, requestContext, summarization, metadata)
        {
            // These flags are read by the base builder: nested selects use WITH, and sorting
            // assumes nulls come first, matching SQL Server's ascending order.
            this.useWithForNestedSelects = true;
            // Only a time format is supplied; SerializeTimeValue uses it through this formatter.
            dateTimeFormatter = new NativeSqlBaseDateTimeFormatter(null, null, "HH:mm:ss");
            assumeNullsFirstSorting = true;
        }
     
        /// <summary>
        /// Shifts the column so fiscal buckets line up with calendar ones, truncates it, then
        /// shifts the result back. Example: with fiscal start month 4 and Year, offsetMonths is 9.
        /// April 2023 becomes January 2024, truncates to 2024-01-01, and dateadd(month, -9) gives
        /// 2023-04-01, the fiscal year start.
        /// </summary>
        protected override string BuildDateAggregationExpression(string columnIdentifier, int fiscalYearStartMonth, DashboardDateAggregationType aggregationType, bool localTimeZone, DashboardDataType dashboardDataType)
        {
            int offset = 0;
            // An invalid start month leaves offset at 0, so plain calendar buckets are built and
            // no outer dateadd is added.
            if (FilterUtility.IsValidFiscalYearStartMonth(fiscalYearStartMonth))
            {
                if (aggregationType == DashboardDateAggregationType.Year)
                {
                    // fiscal is going to the end of year month
                    int offsetMonths = (13 - fiscalYearStartMonth);

                    columnIdentifier = "dateadd(month, " + offsetMonths + ", " + columnIdentifier + ")";
                    offset = -offsetMonths;
                }
                else if (aggregationType == DashboardDateAggregationType.Halves || aggregationType == DashboardDateAggregationType.Quarters)
                {
                    // fiscal is going to the start of fiscal quarter/half
                    int offsetMonths = fiscalYearStartMonth - 1;

                    // Example: start month 2 gives offsetMonths 1. March 2023 moves to February,
                    // the quarter truncates to 2023-01-01, and adding 1 month gives 2023-02-01,
                    // the start of the Feb–Apr fiscal quarter.
                    columnIdentifier = "dateadd(month, -" + offsetMonths + ", " + columnIdentifier + ")";
                    offset = offsetMonths;
                }
            }

            string expr = GetDateAggregationExpression(columnIdentifier, aggregationType, dashboardDataType);
            if (offset != 0)
            {
                return "dateadd(month, " + offset + ", " + expr + ")";
            }

            return expr;
        }

        /// <summary>
        /// Builds the bucket start by converting date parts to text, concatenating them and casting
        /// the string back to DATETIME. Aggregation types not listed return the column unchanged.
        /// </summary>
        protected string GetDateAggregationExpression(string columnIdentifier, DashboardDateAggregationType aggregationType, DashboardDataType dashboardDataType)
        {
            switch (aggregationType)
            {
                case DashboardDateAggregationType.Year:
                    return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-1-1' AS DATETIME)";
                case DashboardDateAggregationType.Quarters:
                    {
                        // Integer division maps each month to the first month of its quarter; for
                        // month 8, (7/3)*3+1 = 7.
                        var quarterExpression = "CONVERT(VARCHAR, ((MONTH(" + columnIdentifier + ")-1)/3)*3+1)";
                        return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + " + quarterExpression + " + '-1' AS DATETIME)";
                    }
                case DashboardDateAggregationType.Halves:
                    {
                        // The same arithmetic with 6 gives the first month of the half: month 8
                        // gives (7/6)*6+1 = 7, and month 6 gives 1.
                        var quarterExpression = "CONVERT(VARCHAR, ((MONTH(" + columnIdentifier + ")-1)/6)*6+1)";
                        return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + " + quarterExpression + " + '-1' AS DATETIME)";
                    }
                case DashboardDateAggregationType.Months:
                    return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, MONTH(" + columnIdentifier + ")) + '-1' AS DATETIME)";
                case DashboardDateAggregationType.Days:
                    return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, MONTH(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, DAY(" + columnIdentifier + ")) AS DATETIME)";
                case DashboardDateAggregationType.Hours:
                    // Time-only columns get the fixed 2000-01-01 date, the same date
                    // SerializeTimeValue uses, instead of the column's own year, month and day.
                    if (dashboardDataType == DashboardDataType.Time)
                    {
                        return "CAST('2000-01-01 ' + CONVERT(VARCHAR, DATEPART(hour, " + columnIdentifier + ")) + ':00' AS DATETIME)";
                    }
                    else
                    {
                        return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, MONTH(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, DAY(" + columnIdentifier + ")) + ' ' + CONVERT(VARCHAR, DATEPART(hour, " + columnIdentifier + ")) + ':00' AS DATETIME)";
                    }
                case DashboardDateAggregationType.Minutes:
                    if (dashboardDataType == DashboardDataType.Time)
                    {
                        return "CAST('2000-01-01 ' + CONVERT(VARCHAR, DATEPART(hour, " + columnIdentifier + ")) + ':' + CONVERT(VARCHAR, DATEPART(minute, " + columnIdentifier + ")) AS DATETIME)";
                    }
                    else
                    {
                        return "CAST(CONVERT(VARCHAR, YEAR(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, MONTH(" + columnIdentifier + ")) + '-' + CONVERT(VARCHAR, DAY(" + columnIdentifier + ")) + ' ' + CONVERT(VARCHAR, DATEPART(hour, " + columnIdentifier + ")) + ':' + CONVERT(VARCHAR, DATEPART(minute, " + columnIdentifier + ")) AS DATETIME)";
                    }
                default:
                    return columnIdentifier;
            }
        }

        /// <summary>
        /// This check, and the two below, report the dialect as unable to use select aliases in
        /// GROUP BY or ORDER BY and as lacking COLLATE support.
        /// </summary>
        protected override bool SupportsGroupByAlias()
        {
            return false;
        }

        protected override bool SupportsOrderByAlias()
        {
            return false;
        }

        protected override bool SupportsCollate()
        {
            return false;
        }

        /// <summary>
        /// Wraps names in square brackets, SQL Server's identifier quoting.
        /// </summary>
        protected override string GetSafeIdentifier(string fieldName)
        {
            return EngineUtility.DelimitSqlIdentifier(fieldName, SqlIdentifierDelimiterType.Brackets);
        }

        protected override string SerializeTimeValue(DateTime value)
        {
            // for MSSQL time values are converted with this magic 2000-01-01 date
            return "'2000-01-01 " + dateTimeFormatter.FormatTime(value) + "'";
        }

        /// <summary>
        /// Only an exact, case-sensitive "nvarchar" type gets the N prefix that marks a Unicode
        /// literal. A null or any other type gets the base form unchanged.
        /// </summary>
        protected override string SerializeStringValue(string value, string databaseType)
        {
            if (databaseType != null && databaseType.Equals("nvarchar"))
            {
                return "N" + base.SerializeStringValue(value, databaseType);
            }

            return base.SerializeStringValue(value, databaseType);
        }
    }
}
