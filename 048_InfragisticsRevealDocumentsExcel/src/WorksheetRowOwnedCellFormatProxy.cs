namespace Infragistics.Reveal.Documents.Excel {
	/// <summary>
	/// This class has nothing but a few overrides.
	/// </summary>
	internal sealed class WorksheetRowOwnedCellFormatProxy : WorksheetCellFormatProxy {
		/// <summary>
		/// Shared by every instance; row format edits need permission to format cells or rows.
		/// </summary>
		private static readonly ChangeInfo[] _ChangeInfos = WorksheetCellFormatProxy.CreateChangeInfos( ExcelChangeAction.RowFormat, WorksheetPermissions.FormatCells | WorksheetPermissions.FormatRows );

		public WorksheetRowOwnedCellFormatProxy( GenericCachedCollectionEx<WorksheetCellFormatData> data, IWorksheetCellFormatProxyOwner owner )
			: base( data, owner ) {
		}

		protected override ChangeInfo[] ChangeInfos {
			get {
				return _ChangeInfos;
			}
		}

		protected internal override ExcelChangeAction ChangeType {
			get {
				return ExcelChangeAction.RowFormat;
			}
		}

		protected internal override Worksheet Worksheet {
			get {
				// Returns null when the owner is not a WorksheetRow.
				var worksheetRow = this.Owner as WorksheetRow;
				return worksheetRow == null ? null : worksheetRow.Worksheet;
			}
		}
	}
}
