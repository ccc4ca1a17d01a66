/*
 * Maps SqlDbType values to the CLR types used to hold their data, and turns SQL Server type names
 * into SqlDbType values. The dictionary is built lazily on first indexer access and filled with
 * defaults that callers may then overwrite. Reset drops the dictionary, so the next access
 * rebuilds the defaults and discards any overrides. SqlAdapter.GetTables first parses each
 * column's DATA_TYPE name with TryParse, falls back to Variant when parsing fails, and then reads
 * the CLR type through the indexer. For example, "NVARCHAR" becomes NVarChar, which maps to
 * string.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace Infragistics.Olap.FlatData.Adapters.Sql
{
    /// <summary>
    /// Provides a mapping table that maps data read from a SqlDataReader from a SqlDbType type into a CLR type.
    /// </summary>
    public class SqlTypeMap
    {
        /// <summary>
        /// Stays null until the first indexer access, and becomes null again after Reset.
        /// </summary>
        private Dictionary<SqlDbType, Type> map;

        /// <summary>
        /// Gets or sets the CLR type for the specified SQL type.
        /// </summary>
        /// <param name="sqlType">In indexer that provides access to the CLR type used to store data of the specified SQL type.</param>
        public Type this[SqlDbType sqlType]
        {
            get 
            {
                // A SqlDbType that has no entry and was never set throws KeyNotFoundException
                // here.
                this.LoadDefaultValues();
                return this.map[sqlType]; 
            }
            set
            {
                // The defaults are loaded before storing, because otherwise a set done before any
                // get would hit a null dictionary. Loading first also means a later lazy load
                // cannot replace the value. Setting replaces an existing entry or adds a new one.
                this.LoadDefaultValues();
                this.map[sqlType] = value;
            }
        }

        /// <summary>
        /// Resets this instance to its default state.
        /// </summary>
        public void Reset()
        {
            // Any overrides made through the setter are lost; for example, Int set to long returns
            // to Int32 on the next access.
            this.map = null;
        }

        private void LoadDefaultValues()
        {
            // Defaults are added only while the dictionary is null, so each key is added once and
            // Add never sees a duplicate.
            if (this.map == null)
            {
                this.map = new Dictionary<SqlDbType, Type>();

                // Several SqlDbType values share one CLR type: Binary, VarBinary, Image and
                // Timestamp all give byte[], and Variant, Udt and Structured all give object.
                this.map.Add(SqlDbType.BigInt, typeof(Int64));
                this.map.Add(SqlDbType.Binary, typeof(byte[]));
                this.map.Add(SqlDbType.VarBinary, typeof(byte[]));
                this.map.Add(SqlDbType.Bit, typeof(bool));
                this.map.Add(SqlDbType.Char, typeof(string));
                this.map.Add(SqlDbType.Text, typeof(string));
                this.map.Add(SqlDbType.NChar, typeof(string));
                this.map.Add(SqlDbType.NText, typeof(string));
                this.map.Add(SqlDbType.VarChar, typeof(string));
                this.map.Add(SqlDbType.NVarChar, typeof(string));
                this.map.Add(SqlDbType.Date, typeof(DateTime));
                this.map.Add(SqlDbType.DateTime, typeof(DateTime));
                this.map.Add(SqlDbType.DateTime2, typeof(DateTime));
                this.map.Add(SqlDbType.SmallDateTime, typeof(DateTime));
                this.map.Add(SqlDbType.DateTimeOffset, typeof(DateTimeOffset));
                this.map.Add(SqlDbType.Float, typeof(double));
                this.map.Add(SqlDbType.Real, typeof(float));
                this.map.Add(SqlDbType.Image, typeof(byte[]));
                this.map.Add(SqlDbType.Int, typeof(Int32));
                this.map.Add(SqlDbType.Decimal, typeof(decimal));
                this.map.Add(SqlDbType.Money, typeof(decimal));
                this.map.Add(SqlDbType.SmallMoney, typeof(decimal));
                this.map.Add(SqlDbType.Timestamp, typeof(byte[]));
                this.map.Add(SqlDbType.TinyInt, typeof(byte));
                this.map.Add(SqlDbType.UniqueIdentifier, typeof(Guid));
                this.map.Add(SqlDbType.Variant, typeof(object));
                this.map.Add(SqlDbType.Xml, typeof(string));
                this.map.Add(SqlDbType.SmallInt, typeof(Int16));
                this.map.Add(SqlDbType.Time, typeof(TimeSpan));
                this.map.Add(SqlDbType.Udt, typeof(object));
                this.map.Add(SqlDbType.Structured, typeof(object));
            }
        }

        /// <summary>
        /// Converts a SQL Server type name into its SqlDbType.
        /// </summary>
        /// <param name="sqlServerType">The SQL Server type name.</param>
        /// <param name="sqlDbType">The resulting SqlDbType.</param>
        /// <returns>True if the type name was recognized.</returns>
        public static bool TryParse(string sqlServerType, out SqlDbType sqlDbType)
        {
            // Null or empty input throws instead of returning false, so callers must pass a real
            // name.
            if (string.IsNullOrEmpty(sqlServerType))
                throw new ArgumentNullException("sqlServerType");

            // Lowercasing makes matching case-insensitive, so "DateTime2" and "DATETIME2" both
            // reach the "datetime2" case.
            sqlServerType = sqlServerType.ToLower();
            // Variant is assigned before the switch so the out value is defined even when the
            // method returns false.
            sqlDbType = SqlDbType.Variant;

            SqlDbType? type = null;
            switch (sqlServerType)
            {
                case "bigint":
                    type = SqlDbType.BigInt;
                    break;
                // "binary" gives VarBinary rather than Binary; both map to byte[], so the CLR type
                // comes out the same.
                case "binary":
                    type = SqlDbType.VarBinary;
                    break;
                case "bit":
                    type = SqlDbType.Bit;
                    break;
                case "char":
                    type = SqlDbType.Char;
                    break;
                case "date":
                    type = SqlDbType.Date;
                    break;
                case "datetime":
                    type = SqlDbType.DateTime;
                    break;
                case "datetime2":
                    type = SqlDbType.DateTime2;
                    break;
                case "datetimeoffset":
                    type = SqlDbType.DateTimeOffset;
                    break;
                case "decimal":
                    type = SqlDbType.Decimal;
                    break;
                case "float":
                    type = SqlDbType.Float;
                    break;
                case "image":
                    type = SqlDbType.Image;
                    break;
                case "int":
                    type = SqlDbType.Int;
                    break;
                case "money":
                    type = SqlDbType.Money;
                    break;
                case "nchar":
                    type = SqlDbType.NChar;
                    break;
                case "ntext":
                    type = SqlDbType.NText;
                    break;
                // "numeric" and "decimal" both give Decimal, which maps to decimal.
                case "numeric":
                    type = SqlDbType.Decimal;
                    break;
                case "nvarchar":
                    type = SqlDbType.NVarChar;
                    break;
                case "real":
                    type = SqlDbType.Real;
                    break;
                // "rowversion" and "timestamp" both give Timestamp, which maps to byte[].
                case "rowversion":
                    type = SqlDbType.Timestamp;
                    break;
                // "smalldatetime" gives DateTime rather than SmallDateTime; both map to DateTime.
                case "smalldatetime":
                    type = SqlDbType.DateTime;
                    break;
                case "smallint":
                    type = SqlDbType.SmallInt;
                    break;
                case "smallmoney":
                    type = SqlDbType.SmallMoney;
                    break;
                // "sql_variant" gives Variant, which maps to object.
                case "sql_variant":
                    type = SqlDbType.Variant;
                    break;
                case "text":
                    type = SqlDbType.Text;
                    break;
                case "time":
                    type = SqlDbType.Time;
                    break;
                case "timestamp":
                    type = SqlDbType.Timestamp;
                    break;
                case "tinyint":
                    type = SqlDbType.TinyInt;
                    break;
                case "uniqueidentifier":
                    type = SqlDbType.UniqueIdentifier;
                    break;
                case "varbinary":
                    type = SqlDbType.VarBinary;
                    break;
                case "varchar":
                    type = SqlDbType.VarChar;
                    break;
                case "xml":
                    type = SqlDbType.Xml;
                    break;
            }

            // A name with no case, such as "geography", leaves type null, so sqlDbType keeps
            // Variant and the method returns false.
            if (type != null)
                sqlDbType = type.Value;

            return type != null;
        }
    }
}
