using System.Collections.Generic;
using Newtonsoft.Json;
using JsonSerializer = Newtonsoft.Json.JsonSerializer;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// This represents a data table that is transmitted between the server and the client.  The columns of
    /// the table do not include a header description.  The columns will always be read in order.
    /// The data is transmitted without any need for splitting as a simple array.  The column type will be extracted
    /// either from the type specifier in the subclass, or from the <see cref="TableColumn.ColumnType"/> value.
    /// </summary>
    public class ClientDataTable : DataTableBase
    {
        #region Private Members
        private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("ClientDataTable");
        #endregion // Private Members

        #region Constructor
        /// <summary>
        /// Prevent construction of an instance of this class.  Use the public constructor for an instance
        /// of the concrete subclass.
        /// </summary>
        /// <param name="json">The json encoding the data table.</param>
        protected ClientDataTable(IReadOnlyDictionary<string, object> json)
            : base(json)
        {
        }

        /// <summary>
        /// This is intended for use by subclasses.  Create data table with the provided arguments.
        /// </summary>
        /// <param name="tableColumnList">A list of <see cref="TableColumn"/> objects which describe the columns of the table.</param>
        /// <param name="dataColumnList">An array of arrays, the data value for each column used for display.</param>
        /// <param name="numberOfRows">The number of rows in each column.</param>
        /// <param name="hasTotalsRow">True if the column arrays have totals included in the last row.</param>
        public ClientDataTable(List<TableColumn> tableColumnList, List<object> dataColumnList, int numberOfRows,
                     bool hasTotalsRow)
            : base(tableColumnList, dataColumnList, numberOfRows, hasTotalsRow)
        {
        }
        #endregion // Constructor

        #region Public Methods

        /// <summary>
        /// The sorter works on an InMemoryDataTable, so the data is wrapped, sorted, then rebuilt
        /// as a ClientDataTable with the original column descriptions.
        /// </summary>
        public override IDataTable SortedTable(int[] sortMapping, int[] sortOrder)
        {
            InMemoryDataTable table;
            table = new InMemoryDataTable(DataColumns, RowCount, HasTotalsRow(), Truncated);
            table = DataLayer.Engine.Sorter.Sort(table, sortMapping, sortOrder);
            // Truncated is copied explicitly because the constructor does not take it.
            return new ClientDataTable(Columns, table.DataColumns, table.RowCount, table.HasTotalsRow) { Truncated = Truncated };
        }

        /// <summary>
        /// This value is the "Type" that FromJSON checks, so the two must stay equal.
        /// </summary>
        protected override string ResolveDataTableType()
        {
            return "DataTable";
        }

        /// <summary>
        /// A method used to deserialize a json encoded object intended to be converted into the runtime class.  The
        /// Type set in the json must match the one from the concrete subclass (such as "DataTable").
        /// </summary>
        /// <param name="json">The json encoded version of the runtime class.</param>
        /// <returns>The table or null if the json cannot be decoded due to invalid type value.</returns>
        public new static ClientDataTable FromJSON(IReadOnlyDictionary<string, object> json)
        {
            // Only "DataTable" is accepted; any other value, including a missing one, is logged
            // and yields null instead of throwing.
            string type = JsonUtility.LoadString(json, "Type");

            if (type == "DataTable")
            {
                return new ClientDataTable(json);
            }

            logger.Error("Unrecognized ClientDataTable type {}", type);
            return null;
        }
        #endregion // Public Methods
    }
}
