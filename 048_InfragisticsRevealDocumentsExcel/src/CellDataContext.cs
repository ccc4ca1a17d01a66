using System;

namespace Infragistics.Reveal.Documents.Excel {
	/// <summary>
	/// Represents cell data.
	/// </summary>
	internal class CellDataContext {
		private WorksheetCellBlock cellBlock;
		private WorksheetCellFormatData cellFormatData;
		private bool cellFormatDataWasCleared;
		private short columnIndex;
		private bool hasFormat;
		private WorksheetCellBlock.DataType dataType;
		private WorksheetCellBlock.CellValue cellValue;

		public CellDataContext( short columnIndex, WorksheetCellBlock cellBlock, WorksheetCellFormatData cellFormatData, bool hasFormat, WorksheetCellBlock.DataType dataType, WorksheetCellBlock.CellValue cellValue ) {
			this.columnIndex = columnIndex;
			this.cellBlock = cellBlock;
			this.cellFormatData = cellFormatData;
			this.hasFormat = hasFormat;
			this.dataType = dataType;
			this.cellValue = cellValue;
		}

		/// <summary>
		/// Gets or sets the cell block.
		/// </summary>
		/// <value>
		/// The cell block.
		/// </value>
		public WorksheetCellBlock CellBlock {
			get {
				return this.cellBlock;
			}
		}

		/// <summary>
		/// Gets or sets the cell format data.
		/// </summary>
		/// <value>
		/// The cell format data.
		/// </value>
		public WorksheetCellFormatData CellFormatData {
			get {
				return this.cellFormatData;
			}
			// Setting null marks the format as cleared until this instance is discarded; the flag
			// is reset when GetOrCreate reuses the instance.
			set {
				if (value == null)
					this.cellFormatDataWasCleared = true;

				this.cellFormatData = value;
			}
		}

		/// <summary>
		/// We need this property because for some unknown reason we set the format to `null` in order to disable the inline format for some time of our .measure/.draw cycle
		/// </summary>
		/// <value>
		///   <c>true</c> if [cell format data was cleared]; otherwise, <c>false</c>.
		/// </value>
		public bool CellFormatDataWasCleared {
			get {
				return cellFormatDataWasCleared;
			}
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

		/// <summary>
		/// Gets a value indicating whether this instance has format.
		/// </summary>
		/// <value>
		/// <c>true</c> if this instance has format; otherwise, <c>false</c>.
		/// </value>
		public bool HasFormat {
			get {
				return this.hasFormat;
			}
		}

		/// <summary>
		/// Gets a value indicating whether this instance has value.
		/// </summary>
		/// <value>
		/// <c>true</c> if this instance has value; otherwise, <c>false</c>.
		/// </value>
		public bool HasValue {
			get {
				return dataType != WorksheetCellBlock.DataType.None;
			}
		}

		/// <summary>
		/// Gets the type of the data.
		/// </summary>
		/// <value>
		/// The type of the data.
		/// </value>
		public WorksheetCellBlock.DataType DataType {
			get {
				return this.dataType;
			}
		}

		/// <summary>
		/// Gets the cell value.
		/// </summary>
		/// <value>
		/// The cell value.
		/// </value>
		public WorksheetCellBlock.CellValue CellValue {
			get {
				return this.cellValue;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the cell contains a half-decoded formula
		/// </summary>
		/// <value>
		///   <c>true</c> if [is formula]; otherwise, <c>false</c>.
		/// </value>
		internal bool IsFormula {
			get {
				return this.dataType == WorksheetCellBlock.DataType.Encoded
					&& cellValue.DataTypeEncoded == WorksheetCellBlock.DataTypeEncoded.Formula;
			}
		}

		/// <summary>
		/// Gets the cell value.
		/// </summary>
		public object GetCellValue( WorksheetRow row ) {
			// Calculated cells return their computed value; string elements and formatted string
			// references are unwrapped to their plain value.
			var dataType = this.dataType;
			if ( dataType == WorksheetCellBlock.DataType.None || cellBlock == null )
				return null;

			if ( cellBlock.DoesCellUseCalculations( dataType, this.cellValue ) )
				return cellBlock.GetCalculatedValue( row, this.columnIndex, true );
			else {
				var val = cellBlock.GetCellValueRaw( row, this.columnIndex, null, dataType, cellValue );
				var str = val as StringElement;
				if ( str != null ) {
					return str.UnformattedString;
				}
				var formatCell = val as FormattedStringValueReference;
				if ( formatCell != null ) {
					return formatCell.Value;
				}
				return val;
			}
		}

		/// <summary>
		/// Gets the raw cell value.
		/// </summary>
		public object GetCellValueRaw( WorksheetRow row ) {
			var dataType = this.dataType;
			if ( dataType == WorksheetCellBlock.DataType.None || cellBlock == null )
				return null;

			var val2 = cellBlock.GetCellValueRaw( row, this.columnIndex, null, dataType, cellValue );
			return val2;
		}

		/// <summary>
		/// Drops references and parks this instance as the per-thread spare for the next
		/// GetOrCreate. The caller must not use it after Free.
		/// </summary>
		internal void Free() {
			this.cellBlock = null;
			this.cellFormatData = null;
            _cachedItem = this;
        }

        /// <summary>
        /// ThreadStatic gives each thread its own spare, so threads never share a pooled instance.
        /// </summary>
        [ThreadStatic]
        static CellDataContext _cachedItem;
        /// <summary>
        /// Reuses the per-thread spare if there is one, otherwise allocates. Reuse clears
        /// cellFormatDataWasCleared.
        /// </summary>
        internal static CellDataContext GetOrCreate(short columnIndex, WorksheetCellBlock cellBlock, WorksheetCellFormatData cellFormatData, bool hasFormat, WorksheetCellBlock.DataType dataType, WorksheetCellBlock.CellValue cellValue)
        {
            CellDataContext retValue = _cachedItem;
            if (retValue != null)
            {
                _cachedItem = null;
                retValue.columnIndex = columnIndex;
                retValue.cellBlock = cellBlock;
                retValue.cellFormatData = cellFormatData;
                retValue.cellFormatDataWasCleared = false;
                retValue.hasFormat = hasFormat;
                retValue.cellValue = cellValue;
                retValue.dataType = dataType;
            }
            else
            {
                retValue = new CellDataContext(columnIndex, cellBlock, cellFormatData, hasFormat, dataType, cellValue);
            }
            return retValue;
        }
	}
}
