/*
 * SQL query builder for SQLite that builds on the shared SQL base builder and swaps in
 * SQLite-specific identifier escaping and date handling. Date, time and date-time constants are
 * emitted as SQLite expressions that yield Unix seconds as REAL numbers, so they can be compared
 * numerically in the generated SQL.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
	public class SqliteQueryBuilder : SqlBaseQueryBuilder
	{
		#region ctor
		/// <summary>
		/// Convenience overload with no summarization and no metadata; it forwards nulls for both
		/// to the full constructor.
		/// </summary>
		public SqliteQueryBuilder(string tableName, List<Field> filtersList, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext) : 
			this(tableName, filtersList, dataLayerContext, requestContext, null, null)
		{
		}

		public SqliteQueryBuilder(string tableName, List<Field> filtersList, IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext, SummarizationSpec summarization, DatasetMetadata metadata) :
			base(tableName, filtersList, dataLayerContext, requestContext, summarization, metadata)
		{
			// Configures the inherited formatter and flags for SQLite; the Serialize* overrides
			// below depend on this formatter being set here.
			this.dateTimeFormatter = new NativeSqliteDateTimeFormatter();
			this.useAnsiSqlLimit = true;
			this.assumeNullsFirstSorting = true;
		}
		#endregion

		/// <summary>
		/// Returning false tells the base builder not to emit COLLATE clauses for this provider.
		/// </summary>
		protected override bool SupportsCollate()
		{
			return false;
		}

		protected override string GetSafeIdentifier(string fieldName)
		{
			return NativeDataLayerUtility.GetSafeSqliteIdentifier(fieldName);
		}

		/// <summary>
		/// Produces text such as cast(strftime('%s', '&lt;formatted&gt;', 'utc') as REAL). With
		/// formatAsDateTime false, only the date part is formatted. The 'utc' modifier makes SQLite
		/// read the literal as local time and convert it to UTC before taking seconds.
		/// </summary>
		protected override string SerializeDateValue(DateTime value, bool formatAsDateTime, bool localTimeZone)
		{
			var dates = formatAsDateTime ? this.dateTimeFormatter.FormatDateTime(value) : this.dateTimeFormatter.FormatDate(value);

			StringBuilder sb = new StringBuilder();
			sb.Append("cast(").Append("strftime('%s', '").Append(dates).Append("'");
			if (localTimeZone)
			{
				sb.Append(", 'utc'");
			}
			sb.Append(") as REAL").Append(")");

			return NativeDataLayerUtility.GetStringFromBuilder(sb);
		}

		/// <summary>
		/// Same shape as the date form, but it never adds the 'utc' modifier, so time literals are
		/// never shifted between time zones.
		/// </summary>
		protected override string SerializeTimeValue(DateTime value)
		{
			var dates = this.dateTimeFormatter.FormatTime(value);

			StringBuilder sb = new StringBuilder();
			sb.Append("cast(").Append("strftime('%s', '").Append(dates).Append("') as REAL").Append(")");

			return NativeDataLayerUtility.GetStringFromBuilder(sb);
		}

		/// <summary>
		/// Always formats the full date and time, then applies the same optional 'utc' conversion
		/// as SerializeDateValue.
		/// </summary>
		protected override string SerializeDateTimeValue(DateTime value, bool localTimeZone)
		{
			var dateTimes = this.dateTimeFormatter.FormatDateTime(value);

			StringBuilder sb = new StringBuilder();
			sb.Append("cast(").Append("strftime('%s', '").Append(dateTimes).Append("'");
			if (localTimeZone)
			{
				sb.Append(", 'utc'");
			}
			sb.Append(") as REAL").Append(")");

			return NativeDataLayerUtility.GetStringFromBuilder(sb);
		}
	}
}
