using System.Collections.Generic;
using System.Data;
using System.Dynamic;

namespace CydaLin.LogicOnly.Common
{
    public static class DataRowExtensions
    {
        /// <summary>
        /// One member per column of the row's table, named as the column and holding the row's
        /// value (DBNull stays DBNull).
        /// </summary>
        public static ExpandoObject ToExpandoObject(this DataRow dataRow)
        {
            var expando = new ExpandoObject();
            IDictionary<string, object> members = expando;
            foreach (DataColumn column in dataRow.Table.Columns)
            {
                members[column.ColumnName] = dataRow[column];
            }
            return expando;
        }
    }
}
