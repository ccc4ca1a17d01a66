/*
 * Runs SQL text against an open DbConnection and turns the reader's rows into one of three shapes:
 * a list of object arrays, typed column lists wrapped in a QueryResult, or rows pushed one at a
 * time into an IDataLoader. The two typed paths choose how to store each value from the
 * DatasetField type. Nulls become NaN or null, and date parsing is left to the subclass's
 * ReadDateValue. Memory limits come from per-user settings read once in the constructor. Failures
 * in the typed paths go to the errorHandler delegate instead of being thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer.Engine
{
    public abstract class BaseQueryableStorage
    {
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger(nameof(BaseQueryableStorage));
        /// <summary>
        /// Built from the user's settings; stays null when the parameterless constructor is used,
        /// and RunColumnsQuery then applies no in-memory cell limit.
        /// </summary>
        private DatasetStorageParams datasetStorageParams;

        protected BaseQueryableStorage(IDataLayerContext context, IDataLayerUserContext userContext)
        {
            // UserSettingsService may be null, in which case settings is null and every limit
            // handed to DatasetStorageParams is null.
            var settings = context.UserSettingsService?.GetUserSettings(userContext);
            datasetStorageParams = new DatasetStorageParams(settings?.MaxInMemoryCells, settings?.MaxStorageCells,
                settings?.MaxTotalStringsSize, settings?.MaxStringCellSize);
        }

        protected BaseQueryableStorage()
        {
        }

        /// <summary>
        /// Reads the whole result into memory with no size limit, one object array per row indexed
        /// by column ordinal; database nulls come through as DBNull.Value, and exceptions are not
        /// caught here but reach the caller.
        /// </summary>
        protected List<object[]> RunQuery(DbConnection connection, String query)
        {
            using (DbCommand command = connection.CreateCommand())
            {
                command.CommandText = query;

                List<object[]> result = new List<object[]>();

                using (DbDataReader dr = command.ExecuteReader())
                {
                    int fieldCount = dr.FieldCount;
                    while (dr.Read())
                    {
                        // A new array is needed for every row because the list keeps a reference
                        // to each one.
                        object[] row = new object[fieldCount];
                        for (int i = 0; i < fieldCount; ++i)
                        {
                            row[i] = dr[i];
                        }
                        result.Add(row);
                    }
                    dr.Close();
                }
                command.Dispose();
                return result;
            }
        }

        /// <summary>
        /// Returns one list per field, in field order; exceeding the memory-derived row cap is an
        /// error that returns null, while exceeding maxRowsToRead only truncates and sets the
        /// QueryResult flag.
        /// </summary>
        protected QueryResult RunColumnsQuery(DbConnection connection, string sql, List<DatasetField> fields,
            int maxRowsToRead, DataLayerErrorBlock errorHandler)
        {
            long fieldCount = fields.Count;
            // Converts the cell budget into a row budget by integer division, e.g. 1,000,000 cells
            // over 8 fields allows 125,000 rows; the result is null when there are no params or no
            // cell limit.
            long? maxRows = datasetStorageParams?.MaxInMemoryCells / fieldCount;

            try
            {

                // The list types must match the casts in the switch below: Number fields get
                // DoubleArrayBackedList, every other type ObjectArrayBackedList.
                List<object> columns = new List<object>();
                foreach (DatasetField ci in fields)
                {

                    if (ci.Type == DashboardDataType.Number)
                    {
                        columns.Add(new DoubleArrayBackedList());
                    }
                    else
                    {
                        columns.Add(new ObjectArrayBackedList());
                    }
                }

                int count = 0;

                using (var command = connection.CreateCommand())
                {
                    command.CommandText = sql;
                    // CommandTimeout is in seconds, so a query may run up to three minutes before
                    // the provider aborts it.
                    command.CommandTimeout = 180;
                    using (var reader = command.ExecuteReader())
                    {

                        while (reader.Read())
                        {
                            // Count is incremented before the checks, so it is the 1-based index
                            // of the row just read; with maxRowsToRead 100, row 101 triggers the
                            // break, 100 rows are kept and count ends at 101.
                            ++count;
                            // Checked before maxRowsToRead, so when both are exceeded on the same
                            // row the memory error wins: with both limits at 100, row 101 returns
                            // null instead of truncating.
                            if (maxRows.HasValue && count > maxRows.Value)
                            {
                                errorHandler(new ReportPlusError(ReportPlusErrorCode.DataSizeLimitReached_PivotCellCount, "Exceeded limit of rows/cols for a pivot table.", null));
                                return null;
                            }
                            if (maxRowsToRead > 0 && count > maxRowsToRead)
                            {
                                logger.Debug("row count ({}) is greater than the maximum number of rows requested ({})", count, maxRowsToRead);
                                break;
                            }

                            for (int i = 0; i < fieldCount; ++i)
                            {

                                var isNull = reader.IsDBNull(i);

                                DashboardDataType type = fields[i].Type;
                                switch (type)
                                {
                                    case DashboardDataType.Number:
                                        DoubleArrayBackedList doubleColumn = (DoubleArrayBackedList)columns[i];
                                        if (isNull)
                                        {
                                            // NaN marks a missing number because the double list
                                            // cannot hold null.
                                            doubleColumn.Add(Double.NaN);
                                        }
                                        else
                                        {
                                            object value = reader.GetValue(i);
                                            doubleColumn.Add(NativeDataLayerUtility.ToDouble(value));
                                        }
                                        break;
                                    case DashboardDataType.Date:
                                    case DashboardDataType.Time:
                                    case DashboardDataType.DateTime:
                                        ObjectArrayBackedList column3 = (ObjectArrayBackedList)columns[i];
                                        if (isNull)
                                        {
                                            column3.Add(null);
                                        }
                                        else
                                        {
                                            column3.Add(ReadDateValue(reader, i));
                                        }
                                        break;
                                    default:
                                        ObjectArrayBackedList column = (ObjectArrayBackedList)columns[i];
                                        if (isNull)
                                        {
                                            column.Add(null);
                                        }
                                        else
                                        {
                                            // Values of other types are stored as the provider's
                                            // raw objects, not converted to strings as
                                            // RunLoaderQuery does.
                                            column.Add(reader[i]);
                                        }

                                        break;
                                }
                            }
                        }
                        reader.Close();
                    }
                    command.Dispose();

                    // The truncated flag is true only when the break fired; a result with exactly
                    // maxRowsToRead rows ends the loop with count equal to the limit and reports
                    // false.
                    return new QueryResult(columns, maxRowsToRead > 0 && count > maxRowsToRead);
                }

            }
            catch (Exception ex)
            {
                // The handler is optional on this path; with none, the caller sees only the null
                // result.
                if (errorHandler != null)
                {
                    errorHandler(ReportPlusError.CreateError(ex));
                }

                return null;
            }
        }

        /// <summary>
        /// Subclasses convert a provider-specific date or time column into a DateTime; it is called
        /// only for non-null Date, Time and DateTime fields.
        /// </summary>
        protected abstract DateTime ReadDateValue(DbDataReader reader, int column);

        /// <summary>
        /// Reuses the single caller-supplied row for every record, overwriting each column before
        /// handing it to loader.AppendRow. Reading stops early if AppendRow refuses a row. On
        /// success handler runs only when loader.Finished returns true; otherwise errorHandler
        /// receives the error captured by the loader callbacks.
        /// </summary>
        protected void RunLoaderQuery(DbConnection connection, String sql, List<DatasetField> fields,
            IDataLoader loader, IDataRow row, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // Starts true so that an empty result still reaches loader.Finished.
            bool rowLoaded = true;

            bool finished = false;
            ReportPlusError rpError = null;
            try
            {
                using (DbCommand command = connection.CreateCommand())
                {
                    command.CommandText = sql;
                    using (var reader = command.ExecuteReader())
                    {
                        int columnCount = fields.Count;

                        while (reader.Read())
                        {

                            for (int i = 0; i < columnCount; ++i)
                            {

                                if (reader.IsDBNull(i))
                                {
                                    row.SetNullValue(i);
                                    // Skips the type switch so a null cell is never converted.
                                    continue;
                                }

                                DashboardDataType type = fields[i].Type;
                                switch (type)
                                {
                                    case DashboardDataType.Number:
                                        var value = reader.GetValue(i);
                                        row.SetNumericValue(i, Convert.ToDouble(value));
                                        break;
                                    case DashboardDataType.Date:
                                    case DashboardDataType.Time:
                                    case DashboardDataType.DateTime:
                                        row.SetDateValue(i, ReadDateValue(reader, i));
                                        break;
                                    default:
                                        // Every non-numeric, non-date value is stored as its
                                        // ToString text.
                                        row.SetStringValue(i, reader[i].ToString());
                                        break;
                                }
                            }

                            /* handler for appending rows to the datalayer dataset */
                            rowLoaded = loader.AppendRow(e => { rpError = e; });
                            if (!rowLoaded)
                            {
                                break;
                            }
                        }
                    }

                    // After a refused row Finished is not called and finished stays false, so the
                    // error captured from AppendRow goes to errorHandler.
                    if (rowLoaded)
                    {
                        finished = loader.Finished(false, e => { rpError = e; });
                    }
                }
            }
            catch (Exception ex)
            {
                if (errorHandler != null)
                {
                    errorHandler(ReportPlusError.CreateError(ex));
                }

                // Returning here keeps an exception from also triggering the handler or
                // errorHandler calls below.
                return;
            }

            if (finished)
            {
                handler();
            }
            else
            {
                errorHandler(rpError);
            }
        }

        /// <summary>
        /// The default only reports an error and returns null; subclasses that support iteration
        /// override it.
        /// </summary>
        public virtual IDatasetIterator Iterator(DataLayerErrorBlock errorHandler)
        {
            errorHandler(new ReportPlusError("Iterator not implemented for Queryable storage"));
            return null;
        }
    }
}
