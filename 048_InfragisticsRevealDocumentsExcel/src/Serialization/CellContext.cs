namespace Infragistics.Reveal.Documents.Excel.Serialization
{
    /// <summary>
    /// Holds what a cell reader needs about its row; only Value changes after construction, so one
    /// instance can be reused across the cells of a row.
    /// </summary>
    internal class CellContext
    {
        public CellContext(WorksheetRow row, WorksheetRowSerializationCache rowCache)
        {
            Row = row;
            RowCache = rowCache;
        }

        /// <summary>
        /// Returns the WorksheetRow that is the parent of the current cell.
        /// </summary>
        public WorksheetRow Row { get; private set; }

        /// <summary>
        /// Returns the serializer cache for the parent WorksheetRow.
        /// </summary>
        public WorksheetRowSerializationCache RowCache { get; private set; }

        /// <summary>
        /// Returns the value of the current cell, as returned by its deserialization procedure.
        /// </summary>
        public object Value { get; set; }
    }
}
