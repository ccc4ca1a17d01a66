using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text;
using Infragistics.Shared;

namespace Infragistics.Olap.FlatData.Adapters.Sql
{
    /// <summary>
    /// A FlatDataSourceAdapter instance providing Microsoft SQL Server-specific behavior.
    /// </summary>
    [TypeConverter(typeof(SqlAdapterTypeConverter))]
    public class SqlAdapter : FlatDataSourceAdapterBase
    {
        /// <summary>
        /// Created on first use through TypeMap, so a plain adapter that never lists tables
        /// allocates none.
        /// </summary>
        private SqlTypeMap typeMap;

        /// <summary>
        /// Initializes a new instance of the <see cref="SqlAdapter"/>.
        /// </summary>
        public SqlAdapter()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="SqlAdapter"/>.
        /// </summary>
        /// <param name="connectionString">The connection string used to establish connections.</param>
        public SqlAdapter(string connectionString)
        {
            SqlConnection connection = new SqlConnection(connectionString);
            // The adapter built this connection itself, which the flag records.
            this.Initialize(connection, true);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SqlAdapter"/>.
        /// </summary>
        /// <param name="connection">The SqlConnection connection to connect.</param>
        public SqlAdapter(SqlConnection connection)
        {
            // A caller-supplied connection is flagged as not created here.
            this.Initialize(connection, false);
        }

        #region Obsolete
        /// <summary>
        /// Obsolete. Initializes a new instance of the <see cref="SqlAdapter"/>.
        /// </summary>
        /// <param name="connectionString">The connection string use to establish connections.</param>
        /// <param name="queryString">The query string that will be used to return data.</param>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public SqlAdapter(string connectionString, string queryString)
            : this(connectionString)
        {
            this.QueryString = queryString;
        }
        #endregion Obsolete

        /// <summary>
        /// A null connection is rejected here; the parameterless constructor skips this and leaves
        /// Connection unset.
        /// </summary>
        internal void Initialize(SqlConnection connection, bool createdInternally)
        {
            if (connection == null)
                throw new ArgumentNullException("connection");

            this.Connection = connection;
            this.connectionCreatedInternally = createdInternally;
        }

        #region Properties

        #region Public Properties
        /// <summary>
        /// The type of data source this instance represents (read-only).
        /// </summary>
        public override FlatDataSourceAdapterType AdapterType
        {
            get { return FlatDataSourceAdapterType.Sql; }
        }

        /// <summary>
        /// The SqlTypeMap used to determine how to convert database data from SqlDataReader instances into pure CLR types.
        /// </summary>
        public SqlTypeMap TypeMap
        {
            get
            {
                if (this.typeMap == null)
                    this.typeMap = new SqlTypeMap();

                return this.typeMap;
            }
        }
        #endregion // Public Properties

        #endregion // Properties

        /// <summary>
        /// Runs the query on an already usable connection, turns each row into an ItemProxy and
        /// builds the cube from them; no rows means no descriptor and an empty item list.
        /// </summary>
        protected override void InitializeDataSource(FlatDataSource dataSource, IDbConnection connection, string queryString, CubeGenerationParameters cubeGenerationParams, Func<string, Attribute[]> fieldAttributeCallback)
        {
            SqlConnection sqlConnection = connection as SqlConnection;

            SqlCommand cmd = new SqlCommand(queryString, sqlConnection);
            List<ItemProxy> items = new List<ItemProxy>();

            using (SqlDataReader reader = cmd.ExecuteReader())
            {
                CustomTypeDescriptor typeDesc = null;

                while (reader.Read())
                {
                    // The schema is read from the first row only, and every later row reuses the
                    // same descriptor.
                    if (typeDesc == null)
                    {
                        List<PropertyMetadata> properties = new List<PropertyMetadata>();
                        for (int i = 0; i < reader.FieldCount; i++)
                        {
                            string fieldName = reader.GetName(i);
                            Type fieldType = reader.GetFieldType(i);
                            Attribute[] attributes = null;

                            // Invoke callback for any custom attributes to apply for this field.
                            if (fieldAttributeCallback != null)
                            {
                                attributes = fieldAttributeCallback(fieldName);

                                // An empty attribute array is treated like none, so
                                // PropertyMetadata holds either null or a non-empty array.
                                if (attributes != null && attributes.Length == 0)
                                {
                                    attributes = null;
                                }
                            }

                            properties.Add(new PropertyMetadata(fieldName, fieldType, attributes));
                        }

                        // Arbitrary name.
                        typeDesc = new CustomTypeDescriptor(properties.ToArray(), "Foo");
                    }

                    var data = new Dictionary<string, object>();
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        string fieldName = reader.GetName(i);
                        // Database NULL comes back as DBNull.Value, not null.
                        object fieldData = reader.GetValue(i);
                        // Dictionary.Add throws if the query returns two columns with the same
                        // name, so queries need unique column aliases.
                        data.Add(fieldName, fieldData);
                    }

                    items.Add(new ItemProxy(typeDesc, data));
                }

                // Cube generation runs while the reader is still open, after all rows are already
                // copied into the list.
                dataSource.ItemSource = items;
                dataSource.ItemType = typeof(ItemProxy);
                dataSource.GenerateCube(cubeGenerationParams);
            }
        }

        /// <summary>
        /// Ensures the specified connection is SQL.
        /// </summary>
        /// <param name="connection">The connection to check.</param>
        protected override void VerifyConnection(IDbConnection connection)
        {
            // A null connection passes this check.
            if (connection != null && !(connection is SqlConnection))
            {
                throw new Exception(SR.GetString("SqlAdapter_InvalidConnection"));
            }
        }

        /// <summary>
        /// Returns the metadata describing the tables represented by this adapter.
        /// </summary>
        public override IEnumerable<TableDescriptor> GetTables()
        {
            // Lists base tables only, views are excluded, then loads the columns of each table
            // with one query per table.
            SqlConnection sqlConnection = this.Connection as SqlConnection;

            this.VerifyConnection(sqlConnection);

            List<TableDescriptor> tables = new List<TableDescriptor>();

            // Opens the connection if needed and leaves it open afterwards, unlike GetColumns.
            if ((sqlConnection.State & ConnectionState.Open) != ConnectionState.Open)
            {
                sqlConnection.Open();
            }

            SqlCommand cmd = new SqlCommand("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE='BASE TABLE'", sqlConnection);

            using (SqlDataReader reader = cmd.ExecuteReader())
            {
                while (reader.Read())
                {
                    string name = reader["TABLE_NAME"].ToString();
                    string schema = reader["TABLE_SCHEMA"].ToString();
                    var table = new TableDescriptor(name, schema);
                    tables.Add(table);
                }
            }

            // Sorted before columns are loaded; order does not depend on column data.
            tables.Sort(new TableDescriptor.Sorter());

            ColumnDescriptor.Sorter columnSorter = new ColumnDescriptor.Sorter();
            foreach (var table in tables)
            {
                var columns = new List<ColumnDescriptor>();
                // Name and schema are passed as parameters, so table names are never spliced into
                // the SQL text.
                SqlCommand colQuery = new SqlCommand("SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME=@tableName AND TABLE_SCHEMA=@tableSchema", sqlConnection);
                colQuery.Parameters.AddWithValue("@tableName", table.Name);
                colQuery.Parameters.AddWithValue("@tableSchema", table.Schema);

                using (SqlDataReader reader = colQuery.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        string name = reader["COLUMN_NAME"].ToString();

                        SqlDbType sqlType;
                        // Unknown type names fall back to Variant, which the map turns into
                        // object.
                        if (!SqlTypeMap.TryParse(reader["DATA_TYPE"].ToString(), out sqlType))
                            sqlType = SqlDbType.Variant;

                        // Throws KeyNotFoundException if the type map has had a needed entry
                        // removed.
                        Type type = this.TypeMap[sqlType];
                        columns.Add(new ColumnDescriptor(table, name, type));
                    }
                }

                columns.Sort(columnSorter);
                table.Columns = columns;
            }

            return tables;
        }

        /// <summary>
        /// Returns the columns given the specified query.
        /// </summary>
        /// <param name="queryString">The query to return columns for.</param>
        public override IList<ColumnDescriptor> GetColumns(string queryString)
        {
            // Returns null rather than throwing when there is no SQL connection.
            IList<ColumnDescriptor> result = null;

            SqlConnection connection = this.Connection as SqlConnection;
            if (connection == null)
            {
                return null;
            }

            // Only a closed connection is opened here, and only then is it closed again, so a
            // caller's open connection stays open.
            bool isClosed = connection.State == ConnectionState.Closed;
            if (isClosed)
            {
                connection.Open();
            }

            try
            {
                SqlCommand cmd = new SqlCommand(queryString, connection);
                using (SqlDataReader reader = cmd.ExecuteReader())
                {
                    // Only the result schema is read; no rows are fetched, though the query itself
                    // still runs.
                    result = new List<ColumnDescriptor>(reader.FieldCount);
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
                        // These columns belong to no table, so their table is null.
                        ColumnDescriptor column = new ColumnDescriptor(null, reader.GetName(i), reader.GetFieldType(i));
                        result.Add(column);
                    }
                }
            }
            finally
            {
                if (isClosed)
                {
                    connection.Close();
                }
            }

            return result;
        }

        #region SqlAdapterTypeConverter class
        /// <summary>
        /// Provides support for the conversion of the <see cref="SqlAdapter"/> instances.
        /// </summary>
        public sealed class SqlAdapterTypeConverter : TypeConverter
        {
            #region TypeConverter Overrides

            /// <summary>
            /// Overridden. Returns  whether this converter can convert the object to the specified type, using the specified context.
            /// </summary>
            /// <param name="context">An System.ComponentModel.ITypeDescriptorContext that provides a format context.</param>
            /// <param name="destinationType">A System.Type that represents the type you want to convert to</param>
            public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
            {
                // Lets the designer serialize the adapter as a constructor call in generated code.
                if (destinationType == typeof(InstanceDescriptor))
                    return true;

                return base.CanConvertTo(context, destinationType);
            }

            /// <summary>
            /// Overridden. Converts the given value object to the specified type, using the specified context and culture information.
            /// </summary>
            /// <param name="context">An System.ComponentModel.ITypeDescriptorContext that provides a format context.</param>
            /// <param name="culture">A System.Globalization.CultureInfo. If null is passed, the current culture is assumed.</param>
            /// <param name="value">The System.Object to convert.</param>
            /// <param name="destinationType">The System.Type to convert the value parameter to.</param>
            public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
            {
                if (destinationType == null)
                    throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_20"));

                if (destinationType == typeof(InstanceDescriptor))
                {
                    SqlAdapter sqlAdapter = value as SqlAdapter;

                    // Without a connection there is nothing to serialize, and the base converter
                    // handles the value.
                    if (sqlAdapter != null && sqlAdapter.Connection != null)
                    {
                        ConstructorInfo ci;
                        List<Type> params1 = new List<Type>();
                        List<object> params2 = new List<object>();

                        params1.Add(typeof(string));
                        params1.Add(typeof(string));

                        params2.Add(sqlAdapter.Connection.ConnectionString);
                        params2.Add(sqlAdapter.QueryString);
                        // Matches the (connectionString, queryString) constructor, so
                        // designer-generated code recreates the adapter with both strings.
                        ci = sqlAdapter.GetType().GetConstructor(params1.ToArray());

                        if (ci != null)
                        {
                            bool isComplete = true;
                            return new InstanceDescriptor(ci, params2.ToArray(), isComplete);
                        }
                    }
                }

                return base.ConvertTo(context, culture, value, destinationType);
            }

            #endregion //TypeConverter
        }
        #endregion //SqlAdapterTypeConverter class
    }
}
