using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Data;
using System.Data.OleDb;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text;
using Infragistics.Shared;

namespace Infragistics.Olap.FlatData.Adapters.OleDb
{
    /// <summary>
    /// A FlatDataSourceAdapter instance providing OleDb-specific behavior.
    /// </summary>
    [TypeConverter(typeof(OleDbAdapterTypeConverter))]
    public class OleDbAdapter : FlatDataSourceAdapterBase
    {
        /// <summary>
        /// Created on first use through TypeMap.
        /// </summary>
        private OleDbTypeMap typeMap;

        /// <summary>
        /// Initializes a new instance of the <see cref="OleDbAdapter"/>.
        /// </summary>
        public OleDbAdapter()
        {
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="OleDbAdapter"/>.
        /// </summary>
        /// <param name="connectionString">The connection string used to establish connections.</param>
        public OleDbAdapter(string connectionString)
        {
            OleDbConnection connection = new OleDbConnection(connectionString);
            // The adapter built this connection itself, which the flag records.
            this.Initialize(connection, true);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="OleDbAdapter"/>.
        /// </summary>
        /// <param name="connection">The OleDbConnection connection to connect.</param>
        public OleDbAdapter(OleDbConnection connection)
        {
            this.Initialize(connection, false);
        }

        #region Obsolete
        /// <summary>
        /// Obsolete. Initializes a new instance of the <see cref="OleDbAdapter"/>.
        /// </summary>
        /// <param name="connectionString">The connection string use to establish connections.</param>
        /// <param name="queryString">The query string that will be used to return data.</param>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public OleDbAdapter(string connectionString, string queryString)
            : this(connectionString)
        {
            this.QueryString = queryString;
        }
        #endregion Obsolete

        /// <summary>
        /// A null connection is rejected; the parameterless constructor leaves Connection unset.
        /// </summary>
        internal void Initialize(OleDbConnection connection, bool createdInternally)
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
            get { return FlatDataSourceAdapterType.OleDb; }
        }

        /// <summary>
        /// The OleDbTypeMap used to determine how to convert database data from OleDbDataReader instances into pure CLR types.
        /// </summary>
        public OleDbTypeMap TypeMap
        {
            get
            {
                if (this.typeMap == null)
                    this.typeMap = new OleDbTypeMap();

                return this.typeMap;
            }
        }
        #endregion // Public Properties

        #endregion // Properties

        /// <summary>
        /// Same row-to-proxy flow as the SQL adapter: the first row fixes the schema, an empty
        /// result gives an empty item list, and duplicate column names make Dictionary.Add throw.
        /// </summary>
        protected override void InitializeDataSource(FlatDataSource dataSource, IDbConnection connection, string queryString, CubeGenerationParameters cubeGenerationParams, Func<string, Attribute[]> fieldAttributeCallback)
        {
            OleDbConnection oleDbConnection = connection as OleDbConnection;

            OleDbCommand cmd = new OleDbCommand(queryString, oleDbConnection);
            List<ItemProxy> items = new List<ItemProxy>();

            using (OleDbDataReader reader = cmd.ExecuteReader())
            {
                CustomTypeDescriptor typeDesc = null;

                while (reader.Read())
                {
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

                                // An empty attribute array is normalized to null.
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
                        object fieldData = reader.GetValue(i);
                        data.Add(fieldName, fieldData);
                    }

                    items.Add(new ItemProxy(typeDesc, data));
                }

                // The cube is built while the reader is still open, after all rows are copied.
                dataSource.ItemSource = items;
                dataSource.ItemType = typeof(ItemProxy);
                dataSource.GenerateCube(cubeGenerationParams);
            }
        }

        /// <summary>
        /// Ensures the specified connection is OleDb.
        /// </summary>
        /// <param name="connection">The connection to check.</param>
        protected override void VerifyConnection(IDbConnection connection)
        {
            // A null connection passes this check.
            if (connection != null && !(connection is OleDbConnection))
            {
                throw new Exception(SR.GetString("OleDbAdapter_InvalidConnection"));
            }
        }

        /// <summary>
        /// Returns the columns given the specified query.
        /// </summary>
        /// <param name="queryString">The query to return columns for.</param>
        public override IList<ColumnDescriptor> GetColumns(string queryString)
        {
            IList<ColumnDescriptor> result = null;

            OleDbConnection connection = this.Connection as OleDbConnection;
            // No null check here, unlike the SQL adapter: a missing or non-OleDb connection throws
            // NullReferenceException.
            bool isClosed = connection.State == ConnectionState.Closed;
            // Only a connection closed on entry is closed again in finally.
            if (isClosed)
            {
                connection.Open();
            }

            try
            {
                OleDbCommand cmd = new OleDbCommand(queryString, connection);
                using (OleDbDataReader reader = cmd.ExecuteReader())
                {
                    result = new List<ColumnDescriptor>(reader.FieldCount);
                    for (int i = 0; i < reader.FieldCount; i++)
                    {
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

        /// <summary>
        /// Returns the metadata describing the tables represented by this adapter.
        /// </summary>
        public override IEnumerable<TableDescriptor> GetTables()
        {
            // The check lets null through, so a missing connection fails at the State access
            // below.
            this.VerifyConnection(this.Connection);

            OleDbConnection oleDbConnection = this.Connection as OleDbConnection;

            if ((oleDbConnection.State & ConnectionState.Open) != ConnectionState.Open)
            {
                oleDbConnection.Open();
            }

            List<TableDescriptor> tables = new List<TableDescriptor>();


            // Null restrictions return every table the provider reports, which can include views
            // and system tables.
            DataTable schemaTables = oleDbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, null);
            ColumnDescriptor.Sorter columnSorter = new ColumnDescriptor.Sorter();

            foreach (DataRow row in schemaTables.Rows)
            {
                string name = row["TABLE_NAME"] as string;
                string schema = row["TABLE_SCHEMA"] as string;

                var table = new TableDescriptor(name, schema);
                tables.Add(table);

                // The restriction filters by table name only, so same-named tables in different
                // schemas share their columns.
                DataTable schemaColumns = oleDbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, new object[4] { null, null, name, null });
                List<ColumnDescriptor> columns = new List<ColumnDescriptor>();
                foreach (DataRow columnRow in schemaColumns.Rows)
                {
                    string columnName = columnRow["COLUMN_NAME"] as string;
                    // DATA_TYPE holds the OLE DB type code, cast straight to OleDbType.
                    OleDbType sqlType = (OleDbType)columnRow["DATA_TYPE"];

                    // Throws if the map has no entry for that OleDbType.
                    Type type = this.TypeMap[sqlType];
                    columns.Add(new ColumnDescriptor(table, columnName, type));
                }

                columns.Sort(columnSorter);
                table.Columns = columns;
            }

            // Sorted after columns are loaded, unlike the SQL adapter; the result is the same.
            tables.Sort(new TableDescriptor.Sorter());

            return tables;
        }

        #region OleDbAdapterTypeConverter class
        /// <summary>
        /// Provides support for the conversion of the <see cref="OleDbAdapter"/> instances.
        /// </summary>
        public sealed class OleDbAdapterTypeConverter : TypeConverter
        {
            #region TypeConverter Overrides

            /// <summary>
            /// Overridden. Returns  whether this converter can convert the object to the specified type, using the specified context.
            /// </summary>
            /// <param name="context">An System.ComponentModel.ITypeDescriptorContext that provides a format context.</param>
            /// <param name="destinationType">A System.Type that represents the type you want to convert to</param>
            public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
            {
                // Enables designer code generation as a constructor call.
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
                    OleDbAdapter oleDbAdapter = value as OleDbAdapter;

                    if (oleDbAdapter != null && oleDbAdapter.Connection != null)
                    {
                        ConstructorInfo ci;
                        List<Type> params1 = new List<Type>();
                        List<object> params2 = new List<object>();

                        params1.Add(typeof(string));
                        params1.Add(typeof(string));

                        params2.Add(oleDbAdapter.Connection.ConnectionString);
                        params2.Add(oleDbAdapter.QueryString);
                        // Targets the (connectionString, queryString) constructor so generated
                        // code recreates both settings.
                        ci = oleDbAdapter.GetType().GetConstructor(params1.ToArray());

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
        #endregion //OleDbAdapterTypeConverter class

    }
}
