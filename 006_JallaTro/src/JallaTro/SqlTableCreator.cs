/*
 * Builds T-SQL CREATE TABLE statements and runs them on the assigned Connection. Create builds
 * from a schema table whose rows describe columns, and CreateCustomSqlTableFromDataTable builds
 * from a DataTable's own columns; a static method bulk-copies a DataTable's rows into an existing
 * table. Both statement builders map CLR types to SQL types through ColumnDefinition and bracket
 * names through EscapeIdentifier. Connection, and optionally Transaction, must be set and the
 * connection open before a statement runs; only Create reads DestinationTableName.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace BMScommon
{
    public class SqlTableCreator
    {
        public SqlConnection Connection { get; set; }
        public SqlTransaction Transaction { get; set; }
        public string DestinationTableName { get; set; }

        #region Constructors

        public SqlTableCreator() { }

        /// <summary>
        /// Same as <see cref="SqlTableCreator"/> but associates
        /// the <see cref="IDbConnection"/>.
        /// </summary>
        public SqlTableCreator(SqlConnection connection) : this(connection, (SqlTransaction)null)
        { }

        /// <summary>
        /// Same as <see cref="SqlTableCreator"/> but associates
        /// the <see cref="IDbConnection"/> and <see cref="IDbTransaction"/>.
        /// </summary>
        public SqlTableCreator(SqlConnection connection, SqlTransaction transaction)
        {
            Connection = connection;
            Transaction = transaction;
        }

        #endregion

        #region CreateTable

        public object Create(DataTable schema)
        {
            // Null primary keys make the statement use the schema rows flagged IsKey.
            return (Create(schema, null));
        }

        public object Create(DataTable schema, int numKeys)
        {
            // Marks the first numKeys schema rows as the key, so 3 gives {0, 1, 2}. A value of 0
            // gives an empty array, which also falls back to the IsKey columns, and a negative
            // count throws.
            var primaryKeys = new int[numKeys];
            for (var i = 0; i < numKeys; i++)
            {
                primaryKeys[i] = i;
            }

            return (Create(schema, primaryKeys));
        }

        public object Create(DataTable schema, int[] primaryKeys)
        {
            string sql = CreateTableStatement(DestinationTableName, schema, primaryKeys);

            SqlCommand command;

            // The transaction is used only while it still has a connection; after a commit or
            // rollback, SqlTransaction.Connection is null and the command runs without it.
            if (Transaction != null && Transaction.Connection != null)
                command = new SqlCommand(sql, Connection, Transaction);
            else
                command = new SqlCommand(sql, Connection);

            // ExecuteNonQuery returns -1 for a CREATE TABLE statement, boxed here as object.
            return command.ExecuteNonQuery();
        }

        /// <summary>
        /// This method requires to pass sql server's connection object and use that when your class object is created.
        /// </summary>
        public object CreateCustomSqlTableFromDataTable(DataTable table)
        {
            try
            {
                // The table is created in the dbo schema under the DataTable's TableName.
                string sql = CreateSqlTableFromDataTableStatement("dbo." + table.TableName, table);
                SqlCommand command;

                if (Transaction != null && Transaction.Connection != null)
                    command = new SqlCommand(sql, Connection, Transaction);
                else
                    command = new SqlCommand(sql, Connection);

                return command.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                MessageBox.Show(@"Error in SqlTableCreator.CreateCustomSqlTableFromDataTable: " + ex.Message, @"Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // Failures are shown to the user and reach the caller only as null.
                return null;
            }
        }

        /// <summary>
        /// Bulk copies all rows of the passed data table into the destination table.
        /// </summary>
        public static void SaveGenericDataTableToSqlTableUsingBulkCopyToNewTable(DataTable sourceDataTable, string destinationTableName, string oCstring)
        {
            try
            {
                using (var sourceConnection = new SqlConnection(oCstring))
                {
                    // TableLock locks the table for the copy, FireTriggers runs insert triggers,
                    // and UseInternalTransaction runs each batch in its own transaction.
                    // WriteToServer needs the destination table to exist already.
                    using (var sqlBulkCopy = new SqlBulkCopy(sourceConnection, SqlBulkCopyOptions.TableLock | SqlBulkCopyOptions.FireTriggers | SqlBulkCopyOptions.UseInternalTransaction, null))
                    {
                        sqlBulkCopy.DestinationTableName = destinationTableName;
                        sourceConnection.Open();
                        sqlBulkCopy.WriteToServer(sourceDataTable);
                    }
                    sourceConnection.Close();
                }
            }
            catch (Exception ex)
            {
                // The error is shown but not rethrown, so the caller cannot tell a failed copy
                // from a successful one.
                MessageBox.Show(@"Error in SqlTableCreator.SaveGenericDataTableToSqlTableUsingBulkCopyToNewTable: " + ex.Message, @"Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// Expects one schema row per column with ColumnName, DataType, ColumnSize,
        /// NumericPrecision and NumericScale. The optional IsHidden, AllowDBNull and IsKey columns
        /// are read only when the schema table has them.
        /// </summary>
        private static string CreateTableStatement(string tableName, DataTable schema, int[] primaryKeys)
        {
            var sql = @"CREATE TABLE [" + EscapeIdentifier(tableName) + @"] (" + '\n';

            foreach (DataRow col in schema.Rows)
            {
                // Hidden rows are left out of the column list.
                if (schema.Columns.Contains(@"IsHidden") && (bool)col[@"IsHidden"])
                    continue;

                sql += @"    [" + EscapeIdentifier(col[@"ColumnName"]) + @"] " + ColumnDefinitionStatement(col);

                if (schema.Columns.Contains(@"AllowDBNull") && !(bool)col[@"AllowDBNull"])
                    sql += " NOT NULL";

                sql += "," + '\n';
            }

            // Removes the last comma and newline, then restores one newline so the key clause, if
            // any, starts on its own line.
            sql = sql.TrimEnd(',', '\n') + '\n';

            var keySql = @"    CONSTRAINT [PK_" + EscapeIdentifier(tableName) + @"] PRIMARY KEY (";

            // Explicit indices take priority; they index schema.Rows directly, so hidden rows
            // still count in the numbering.
            var hasKeys = (primaryKeys != null && primaryKeys.Length > 0);
            if (hasKeys)
            {
                foreach (var key in primaryKeys)
                    keySql = keySql + schema.Rows[key]["ColumnName"] + @", ";
            }
            else
            {
                var columnNames = string.Join(@", ", GetKeyColumnNames(schema));
                keySql += columnNames;
                // With no explicit keys and no IsKey columns, the constraint is left out entirely.
                hasKeys = (columnNames.Length > 0);
            }
            // Trims the separator left by the loop, so "PRIMARY KEY (Id, Code, " becomes "PRIMARY
            // KEY (Id, Code)".
            keySql = keySql.TrimEnd(',', ' ', '\n') + ')';

            if (hasKeys)
            {
                sql += keySql;
            }
            
            sql = sql + '\n' + ')';

            return sql;
        }

        private static string CreateSqlTableFromDataTableStatement(string tableName, DataTable table)
        {
            // The create statement runs only when object_id finds no user table ('U') of that
            // name, and single quotes are doubled inside the N'' literal.
            var returnSql = @"if object_id(N'" + tableName.Replace("'", "''") + @"', N'U') is null" + '\n' +
                            @"    create table " + tableName + "(";

            foreach (DataColumn dataColumn in table.Columns)
            {
                returnSql = returnSql + @"[" + EscapeIdentifier(dataColumn.ColumnName) + @"] " + GetSqlTypeFromDataColumn(dataColumn) + @"," + '\n';
            }

            // Closes the column list, so "[Id] INT,\n[Name] NVARCHAR(MAX),\n" ends as "[Id]
            // INT,\n[Name] NVARCHAR(MAX));\n".
            returnSql = returnSql.TrimEnd(',', '\n') + @");" + '\n';

            if (table.PrimaryKey.Length != 0)
            {
                // The key is added by a separate ALTER TABLE statement that lists every column of
                // DataTable.PrimaryKey in that order.
                returnSql = returnSql + @" ALTER TABLE " + tableName + @" ADD CONSTRAINT [PK_" + EscapeIdentifier(tableName) + @"]  PRIMARY KEY (";

                foreach (DataColumn key in table.PrimaryKey)
                {
                    returnSql = returnSql + @"[" + EscapeIdentifier(key.ColumnName) + @"]" + @",";
                }

                returnSql = returnSql.TrimEnd(',') + @") ;";
            }

            if ((table.PrimaryKey.Length == 0) && !returnSql.TrimEnd('\n').EndsWith(");"))
                returnSql += ")";

            return returnSql;
        }

        #endregion

        /// <summary>
        /// Convenient method that will give all the column names where IsKey property is true.
        /// </summary>
        private static string[] GetKeyColumnNames(DataTable schema)
        {
            var keyColumns = new List<string>();

            foreach (DataRow col in schema.Rows)
            {
                if (schema.Columns.Contains(@"IsKey") && (bool)col[@"IsKey"])
                    keyColumns.Add(col[@"ColumnName"].ToString());
            }

            return keyColumns.ToArray();
        }

        /// <summary>
        /// Doubles closing brackets so a name stays inside [ ], so a]b becomes a]]b; a null name
        /// gives an empty string.
        /// </summary>
        private static string EscapeIdentifier(object name)
        {
            return Convert.ToString(name).Replace("]", "]]");
        }

        #region Column Definitions
        
        /// <summary>
        /// Maps a CLR type name to a SQL type, and any type not listed, such as System.Byte[] or
        /// System.Char, throws.
        /// </summary>
        private static string ColumnDefinition(object type, int size, int numericPrecision, int numericScale)
        {
            var typeName = type.ToString();

            switch (typeName)
            {
                case "System.String":
                    // A size of -1 or above 8000 gives NVARCHAR(MAX); otherwise the size is used
                    // as is, so 255 gives NVARCHAR(255).
                    return @"NVARCHAR(" + (size == -1 ? "MAX" : size > 8000 ? "MAX" : size.ToString()) + @")";

                case "System.Decimal":
                    return @"NUMERIC(" + numericPrecision.ToString() + @"," + numericScale.ToString() + @")";

                case "System.Int16":
                // Int16 is widened to INT.
                case "System.Int32":
                    return @"INT";

                case "System.Int64":
                    return @"BIGINT";

                case "System.DateTime":
                    return @"DATETIME";

                case "System.Boolean":
                    return @"BIT";

                case "System.Byte":
                    return @"TINYINT";

                case "System.Guid":
                    return @"UNIQUEIDENTIFIER";

                case "System.Double":
                case "System.Single":
                    return @"FLOAT";
            }

            throw new Exception(type + @" not implemented.");
        }

        private static string ColumnDefinitionStatement(DataRow schemaRow)
        {
            // Each numeric field goes through ToString and int.Parse, so a DBNull in any of them
            // throws even when the type does not use it.
            return ColumnDefinition(
                    schemaRow[@"DataType"],
                    int.Parse(schemaRow[@"ColumnSize"].ToString()),
                    int.Parse(schemaRow[@"NumericPrecision"].ToString()),
                    int.Parse(schemaRow[@"NumericScale"].ToString()));
        }

        private static string GetSqlTypeFromDataColumn(DataColumn dataColumn)
        {
            // DataColumn.MaxLength is -1 unless set, which gives NVARCHAR(MAX), and decimals
            // always become NUMERIC(12,4).
            return ColumnDefinition(dataColumn.DataType, dataColumn.MaxLength, 12, 4);
        }
        #endregion
    }
}
