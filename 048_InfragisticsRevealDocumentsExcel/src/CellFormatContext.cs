namespace Infragistics.Reveal.Documents.Excel {
	/// <summary>
	/// Represents a class to provide information about the format of the cell.
	/// </summary>
	internal class CellFormatContext {
		private WorksheetCellFormatData[] cellFormatBlock;
		private WorksheetCellFormatData cellFormatData;
		private short columnIndex;

		public CellFormatContext( short columnIndex, WorksheetCellFormatData cellFormatData, WorksheetCellFormatData[] cellFormatBlock ) {
			this.columnIndex = columnIndex;
			this.cellFormatData = cellFormatData;
			this.cellFormatBlock = cellFormatBlock;
		}

		/// <summary>
		/// If you are reading the format then call GetProxy() and when you need to update the format then call GetProxyForUpdate().  One of the methods will return a proxy suitable only for reading.  The other will return a proxy good for updating.
		/// </summary>
		public WorksheetCellFormatProxy GetProxy( WorksheetRow row ) {
			// Without both the format data and the block, the row resolves the format for this
			// column itself.
			if ( this.cellFormatData == null || this.cellFormatBlock == null )
				return row.GetCellFormatInternal( this.columnIndex );

			return row.GetCellFormatProxyFromData( this.columnIndex, this.cellFormatData, this.cellFormatBlock, true );
		}


		/// <summary>
		/// Gets the index of the column.
		/// </summary>
		/// <value>
		/// The index of the column.
		/// </value>
		public short ColumnIndex {
			get {
				return this.columnIndex;
			}
		}
	}
}
