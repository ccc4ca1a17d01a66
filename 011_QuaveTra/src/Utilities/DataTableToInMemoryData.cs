using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Reveal.Sdk.Data;

namespace QuaveTra.Utilities
{
    /// <summary>
    /// Supplies the rows of a DataTable to the dashboard engine as in-memory data: one schema
    /// column per table column, numbers and dates typed, everything else text.
    /// </summary>
    public class DataTableToInMemoryData : RVInMemoryData
    {
        private readonly DataTable _dataTable;

        public DataTableToInMemoryData(DataTable dataTable)
        {
            _dataTable = dataTable;
        }

        public override IEnumerable<IEnumerable<object>> GetData()
        {
            return _dataTable.Rows.Cast<DataRow>().Select(r => r.ItemArray.Select(v => v == DBNull.Value ? null : v));
        }

        public override IEnumerable<RVSchemaColumn> GetSchema()
        {
            foreach (DataColumn column in _dataTable.Columns)
            {
                var type = column.DataType;
                var schemaType = type == typeof(DateTime) ? RVSchemaColumnType.Date
                               : type == typeof(TimeSpan) ? RVSchemaColumnType.Time
                               : type.IsPrimitive && type != typeof(bool) && type != typeof(char) || type == typeof(decimal) ? RVSchemaColumnType.Number
                               : RVSchemaColumnType.Text;
                yield return new RVSchemaColumn(column.ColumnName, column.Caption, schemaType);
            }
        }
    }
}
