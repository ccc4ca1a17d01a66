using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
using Infragistics.Olap.FlatData.Adapters.Sql;
using Infragistics.Olap.FlatData.Adapters.OleDb;
using Infragistics.Shared;
using System.Linq;
using System.Collections;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// Allows for the retrieval of a flat data source based on an <b>IDb</b> based source, such as <b>Microsoft SQL Server</b> or an <b>OLE DB</b> provider.
    /// </summary>
    /// <remarks>
    /// <para>The FlatDataSourceAdapterBase is an abstract base class that not only holds the properties common to deriving classes, but it also provides a static
    /// factory method <see cref="Create"/> that can be used to create an instance of one of the derived classes. Additionally, this class provides
    /// the <see cref="Fill"/> method that is to be used to actually retrieve the data into a FlatDataSource, based on a given query.</para>
    /// <para>Each derived class knows how to connect and retrieve data from a specific (but similar) type of source. Customized versions can also be provided
    /// in order to support connection/sources. Usage of this class involves the following steps:
    /// <ol>
    /// <li>Create an instance of a derived class based on the type of provider that you want to connect to.</li>
    /// <li>Provide the connection string, as well as any other parameters specific to that provider.</li>
    /// <li>Create a FlatDataSource</li>
    /// <li>Call the Fill method to retrieve the data.</li>
    /// </ol>
    /// </para>
    /// <para>This class also provides properties to allow you to browse and/or work with the schema of a given source (i.e. Tables in a database.)</para>
    /// <para><seealso cref="FlatDataSource"/>.</para>
    /// </remarks>
    public abstract class FlatDataSourceAdapterBase : IDisposable
    {
        /// <summary>
        /// Gets the name of the default dimension.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static string DefaultDimensionName
        {
            get
            {
                return SR.GetString("FlatDataSourceAdapterBase.DefaultDimensionName");
            }
        }

        #region Members

        private IDbConnection _connection;
        private string _queryString;
        private string displayName;

        #endregion // Members

        #region Static Methods

        /// <summary>
        /// Creates an adapter of a specific type.
        /// </summary>
        /// <param name="adapterType">An <see cref="FlatDataSourceAdapterType"/> value specifying the type of adapter to create. This value is used to determine
        /// the type of parameter values to initialize.</param>
        /// <param name="connectionString">The string to use for connecting to the source.</param>
        /// <param name="queryString">A db-specific query string.</param>
        /// <returns>An object that implements the <b>FlatDataSourceAdapterBase</b> interface.</returns>
        public static FlatDataSourceAdapterBase Create(FlatDataSourceAdapterType adapterType, string connectionString, string queryString)
        {
            // An unrecognized adapter type returns null instead of throwing.
            FlatDataSourceAdapterBase adapter = null;
            switch (adapterType)
            {
                case FlatDataSourceAdapterType.Sql:
                    adapter = new SqlAdapter(connectionString);
                    break;
                case FlatDataSourceAdapterType.OleDb:
                    adapter = new OleDbAdapter(connectionString);
                    break;
            }
            if (adapter != null)
            {
                adapter.QueryString = queryString;
            }
            return adapter;
        }

        /// <summary>
        /// Creates an adapter with default settings.
        /// </summary>
        /// <param name="connectionString">The string to use for connecting to the source.</param>
        /// <param name="queryString">A db-specific query string.</param>
        /// <returns>An object that implements the FlatDataSourceAdapterBase interface.</returns>
        public static FlatDataSourceAdapterBase Create(string connectionString, string queryString)
		{
            FlatDataSourceAdapterBase adapter = null;
            // With no adapter type given, the default is always a SQL Server adapter.
            adapter = new SqlAdapter(connectionString);
            if (adapter != null)
            {
                adapter.QueryString = queryString;
            }
            return adapter;
		}

        #endregion // Static Methods

        #region Constructors

        /// <summary>
        /// Creates an instance of <b>FlatDataSourceAdapterBase</b> object.
        /// </summary>
        public FlatDataSourceAdapterBase()
            : this(null)
        {
        }

        /// <summary>
        /// Creates an instance of <b>FlatDataSourceAdapterBase</b> object with a specific connection object.
        /// </summary>
        /// <param name="connection">An IDb connection object.</param>
        public FlatDataSourceAdapterBase(IDbConnection connection)
        {
            // Goes through the Connection setter, so the derived VerifyConnection runs here. It
            // runs during base construction, before the derived constructor body.
            this.Connection = connection;
        }

        #endregion // Constructors

        #region Methods

        /// <summary>
        /// Boolean method that returns the success of verifying if the connection provided is valid.
        /// </summary>
        /// <param name="keepOpen">Flag indicating whether to keep the connection open after verifying, if connection is successful.</param>
        /// <returns>True if the connection is valid, false otherwise.</returns>
        /// <remarks>
        /// <para>This method attempts to open the connection and return the result of the attempt. This can serve as an indication whether
        /// or not the provided connection is valid. This method does not throw an exception, so if an exception may be raised when trying
        /// to open a connection <see cref="TestConnection(out System.Exception,bool)"/> method can be used to retrieve any exception.</para>
        /// </remarks>
        public bool TestConnection(bool keepOpen = false)
        {
            Exception ex = null;
            return this.TestConnection(out ex, keepOpen);
        }

        /// <summary>
        /// Overload of the <see cref="TestConnection"/> that allows capturing any exception.
        /// </summary>
        /// <param name="keepOpen">Flag indicating whether to keep the connection open after verifying, if connection is successful.</param>
        /// <param name="exception">Exception that was raised when attempting to open the connection. This may be null.</param>
        /// <returns>True if the connection is valid, false otherwise.</returns>
        public bool TestConnection(out Exception exception, bool keepOpen = false)
        {
            exception = null;
            bool valid = false;
            // An already open connection counts as valid and is left open whatever keepOpen says.
            if (this._connection != null && (this._connection.State & ConnectionState.Open) == ConnectionState.Open)
                return true;
            try
            {
                if (this._connection == null)
                    throw new ArgumentNullException(SR.GetString("FlatDataSourceAdapterBase_NoConnection"), (Exception)null);
                this._connection.Open();
                valid = (this._connection.State & ConnectionState.Open) == ConnectionState.Open;
            }
            catch (Exception exc)
            {
                valid = false;
                // The connection string is copied into the exception. It is null when there was no
                // connection.
                exception = new ConnectionException(SR.GetString("FlatDataSourceAdapterBase_ConnectionException"), this._connection != null ? this._connection.ConnectionString : null, exc);
            }
            finally
            {
                // The connection is closed only when this call opened it and keepOpen is false. A
                // failed open is never closed here.
                if (valid && !keepOpen)
                    this._connection.Close();
            }
            return valid;
        }

        /// <summary>
        /// Populates the FlatDataSource with columns and/or rows that are represented by the query string.
        /// </summary>
        /// <param name="dataSource">The <see cref="FlatDataSource"/> object to populate with schema and/or data.</param>
        /// <param name="cubeGenerationParams">The parameters used for cube generation</param>
        /// <param name="fieldAttributeCallback">A callback for custom field attributes</param>
        public void Fill(FlatDataSource dataSource, CubeGenerationParameters cubeGenerationParams = null, Func<string, Attribute[]> fieldAttributeCallback = null)
        {
            if (dataSource == null)
                throw new ArgumentNullException("dataSource");
            if (dataSource.ItemSource != null)
                throw new Exception(SR.GetString("FlatDataSourceAdapterBase_InvalidDataSource"));
            var connection = this.Connection;
            if (connection == null)
                throw new Exception(SR.GetString("FlatDataSourceAdapterBase_NoConnection"));
            var queryString = this.QueryString;
            if (string.IsNullOrEmpty(queryString))
                throw new Exception(SR.GetString("FlatDataSourceAdapterBase_NoQueryString"));

            // Make sure that the connection is open
            if ((connection.State & ConnectionState.Open) != ConnectionState.Open)
            {
                try
                {
                    connection.Open();
                }
                catch (Exception ex)
                {
                    throw new Exception(SR.GetString("SqlAdapter_ConnectionOpenFailed"), ex);
                }
            }
            // The adapter is set on the data source before initialization, so code running inside
            // InitializeDataSource can reach it.
            dataSource.Adapter = this;
            this.InitializeDataSource(dataSource, connection, queryString, cubeGenerationParams, fieldAttributeCallback);
        }

        /// <summary>
        /// Retrieves the schema of columns for a specific query string.
        /// </summary>
        /// <param name="queryString">A string that is used to query the schema for.</param>
        /// <returns>The schema of a database command with the query string set to what was provided.</returns>
        /// <example>
        /// The following illustrates usage of this method to retrieve a list of columns from one database table:
        /// <code>
        /// FlatDataSourceAdapterBase ad = FlatDataSourceAdapterBase.Create(FlatDataSourceAdapterType.OleDb, "OleDbConnectionString", "");
        /// ad.QueryString = "Select * from myTable";
        /// foreach (ColumnDescriptor col in ad.GetColumns(ad.QueryString))
        /// {
        ///     // Use the descriptor
        /// }
        /// </code>
        /// </example>
        public abstract IList<ColumnDescriptor> GetColumns(string queryString);

        /// <summary>
        /// Method that when overridden in a derived class initializes the <see cref="FlatDataSource"/> object with the specified columns and rows.
        /// </summary>
        /// <param name="dataSource">The <see cref="FlatDataSource"/> object to initialize.</param>
        /// <param name="connection">The <see cref="System.Data.IDbConnection"/> object used to connect to the source.</param>
        /// <param name="queryString">The query used to retrieve data.</param>
        /// <param name="cubeGenerationParams">The parameters for generating the cube</param>
        /// <param name="fieldAttributeCallback">A callback to build custom attributes for filed descriptors</param>
        protected abstract void InitializeDataSource(FlatDataSource dataSource, IDbConnection connection, string queryString, CubeGenerationParameters cubeGenerationParams, Func<string, Attribute[]> fieldAttributeCallback);

        /// <summary>
        /// Used to verify the connection object prior to setting it.
        /// </summary>
        /// <param name="connection">Db connection to verify.</param>
        protected abstract void VerifyConnection(IDbConnection connection);

        /// <summary>
        /// Gets the list of tables that can be retrieved from the connection.
        /// </summary>
        /// <returns>A list of all the table descriptors in the source.</returns>
        public abstract IEnumerable<TableDescriptor> GetTables();

        /// <summary>
        ///  Disposes of the adapter objects
        /// </summary>
        public void Dispose()
        {
            // Only connections the adapter created itself are disposed. A caller-supplied
            // connection is only dropped, and its owner must still dispose it.
            if (this.connectionCreatedInternally && this._connection != null)
                this._connection.Dispose();
            this._connection = null;
        }

        void IDisposable.Dispose()
        {
            Dispose();
        }
        #endregion // Methods

        #region Properties
        protected bool connectionCreatedInternally = false;
        /// <summary>
        /// Returns the type of the adapter.
        /// </summary>
        /// <value>An <see cref="FlatDataSourceAdapterType"/> value.</value>
        /// <remarks>
        /// <para>This property returns an <see cref="FlatDataSourceAdapterType"/> value that indicates the type of derived adapter.</para>
        /// <para>The base class is abstract and does not provide a default implementation for this property, instead the <typeparamref name="FlatDataSourceAdapterType"/> for a specific derived type
        /// is available through the property implementation.</para>
        /// </remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public abstract FlatDataSourceAdapterType AdapterType { get; }

        /// <summary>
        /// Gets/sets the IDb connection object.
        /// </summary>
        /// <value>An instance of a class that derives from <see cref="System.Data.IDbConnection"/>.</value>
        /// <remarks>
        /// <para>This property returns/accepts an instance of a class that implements/derives from the <see cref="System.Data.IDbConnection"/> interface. The <see cref="AdapterType"/>
        /// must match the connection object, otherwise an exception will be thrown.</para>
        /// </remarks>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public IDbConnection Connection
        {
            get
            {
                return this._connection;
            }
            set
            {
                // The derived check runs before the field is assigned, so a rejected connection
                // leaves the previous one in place.
                this.VerifyConnection(value);
                this._connection = value;
            }
        }

        /// <summary>
        /// Gets/sets the query string for the SQL command.
        /// </summary>
        /// <value>A <b>String</b> representing the query to execute on the given source.</value>
        /// <remarks>
        /// <para>This property returns/accepts a <b>String</b> that represents the query to execute on the given source. This value can be any type of
        /// SQL query/statement, depending on the underlying <see cref="DbDataAdapter"/>.</para>
        /// </remarks>
        public string QueryString
        {
            get
            {
                // Never returns null. An unset query reads as empty, which Fill rejects.
                if (this._queryString != null)
                    return this._queryString;
                else
                    return string.Empty;
            }
            set
            {
                if (value != this._queryString)
                    this._queryString = value;
            }
        }

        #endregion // Properties
    }
}
