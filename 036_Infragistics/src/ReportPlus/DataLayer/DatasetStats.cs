using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// This class contains the aggregate statistics for each column
    /// </summary>
    public class DatasetStats
    {
        /// <summary>
        /// Set once by the constructor; the list itself is shared with the caller, not copied.
        /// </summary>
        private readonly List<TableSchemaColumn> _schema;
        #region Public Properties

        /// <summary>
        /// The number of rows that were returned by the server.
        /// </summary>
        public int RowCount { get; set; }

        /// <summary>
        /// The number of columns in the result set.
        /// </summary>
        public int ColumnCount { get; set; }

        /// <summary>
        /// The aggregate statistics for each column.
        /// </summary>
        public List<object> ColumnStats { get; set; }
        #endregion

        #region Public Methods
        public List<TableSchemaColumn> Schema
        {
            get { return _schema; }
        }

        public DatasetStats(List<TableSchemaColumn> columns)
        {
            _schema = columns;
        }
        #endregion
    }

    /// <summary>
    /// Base class for the aggregate column statistics.
    /// </summary>
    public abstract class BaseColumnStats
    {
        /// <summary>
        /// The column these statistics belong to.
        /// </summary>
        public TableSchemaColumn column;

        /// <summary>
        /// True if the column is ignored.
        /// </summary>
        public bool isIgnored;
    }

    /// <summary>
    /// Column stats for a string column, such as distinct value count
    /// </summary>
    public class ColumnStringStats : BaseColumnStats
    {
        #region Public Members

        /// <summary>
        ///  The number of distinct values seen in the result set.
        /// </summary>
        public int distinctValuesCount;
        
        #endregion
    }

    /// <summary>
    /// Column stats for a date column, such as min and max date seen.
    /// </summary>
    public class ColumnDateStats : BaseColumnStats
    {
        #region Public Members

        /// <summary>
        /// True if column is empty.
        /// </summary>
        public bool isEmpty;

        /// <summary>
        /// The minimum date in the column.
        /// </summary>
        public DateTime minDate;

        /// <summary>
        /// The maximum date in the column.
        /// </summary>
        public DateTime maxDate;
        #endregion

        #region Public Methods
        /// <summary>
        /// Instance constructor.  By default the column is empty.
        /// </summary>
        public ColumnDateStats()
        {
            // Stays true until the first AddValue, so minDate and maxDate are meaningless while it
            // is set.
            isEmpty = true;
        }

        /// <summary>
        /// Set/update the aggregate statistics on a date column.
        /// </summary>
        /// <param name="value">A value in the date column.</param>
        public void AddValue(DateTime value)
        {
            // The first value seeds both bounds; for example adding 5 March, then 1 March, then 9
            // March gives min 1 March and max 9 March.
            if (isEmpty)
            {
                isEmpty = false;
                minDate = value;
                maxDate = value;
            }
            else
            {
                if (NativeDataLayerUtility.CompareDates(value, minDate) < 0)
                {
                    minDate = value;
                }
                if (NativeDataLayerUtility.CompareDates(value, maxDate) > 0)
                {
                    maxDate = value;
                }
            }
        }
        #endregion
    }

    /// <summary>
    /// Column stats for a numeric column, such as min and max value seen.
    /// </summary>
    public class ColumnNumericStats : BaseColumnStats
    {
        #region Private Members
        /// <summary>
        /// Private here, unlike the date stats, so callers cannot tell whether minValue and
        /// maxValue were ever set.
        /// </summary>
        private bool isEmpty;
        #endregion

        #region Public Members

        /// <summary>
        /// The minimum value in the column.
        /// </summary>
        public double minValue;

        /// <summary>
        /// The maximum value in the column.
        /// </summary>
        public double maxValue;

        /// <summary>
        /// The number of distinct values in the column
        /// </summary>
        public int distinctValuesCount;

        /// <summary>
        /// Indicates if the column should be used as a category.
        /// </summary>
        public bool isCategoryColumn;

        #endregion

        #region Public Methods
        /// <summary>
        /// Instance constructor.  By default the column is empty.
        /// </summary>
        public ColumnNumericStats()
        {
            isEmpty = true;
        }

        /// <summary>
        /// Set/update the aggregate statistics on a numeric column.
        /// </summary>
        /// <param name="value">A value in the numeric column.</param>
        public void AddValue(double value)
        {
            // The first value seeds both bounds; for example 3, -2 and 7 give min -2 and max 7. A
            // NaN after the first value never changes either bound, because its comparisons are
            // false.
            if (isEmpty)
            {
                isEmpty = false;
                minValue = value;
                maxValue = value;
            }
            else
            {
                if (value < minValue)
                {
                    minValue = value;
                }
                if (value > maxValue)
                {
                    maxValue = value;
                }
            }
        }
        #endregion
    }
}
