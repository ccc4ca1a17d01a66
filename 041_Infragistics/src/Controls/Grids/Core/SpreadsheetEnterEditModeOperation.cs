/*
 * Handles a mouse press that starts cell editing. It passes the press point and pane to the
 * spreadsheet of the row region's active selection, which decides what to edit. The operation
 * never scrolls, its press handler always returns false, and it ignores the release.
 */
using Infragistics.Controls.Grids;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetEnterEditModeOperation : SpreadsheetPaneMouseOperation
	{
		protected override bool AllowScrollColumns
		{
			get
			{
				return false;
			}
		}
		protected override bool AllowScrollRows
		{
			get
			{
				return false;
			}
		}
		public override SpreadsheetCursor Cursor
		{
			get
			{
				return SpreadsheetCursor.SelectMode;
			}
		}
		protected override bool OnMouseDownOverride(InputProxy input)
		{
            Spreadsheet srcSpreadsheet = this.View.RowScrollRegion.ActiveSelection.Spreadsheet;
            if (srcSpreadsheet != null)
			{
                srcSpreadsheet.EnterEditModeForDoubleClick(input.GetRelativePoint(), this.View);
			}
			return false;
		}
		protected override void OnMouseUpOverride(InputProxy input)
		{
		}
	}
}
