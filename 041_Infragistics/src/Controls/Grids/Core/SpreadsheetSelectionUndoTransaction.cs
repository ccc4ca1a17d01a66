using System;
using Infragistics.Documents.Excel;
using Infragistics.Undo;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Extended implementation for undo unit used by the spreadsheet where we need to preserve the
	/// state of the selection.
	/// </summary>
	internal class SpreadsheetSelectionUndoTransaction : SpreadsheetUndoTransaction
	{
		#region Private Members

		/// <summary>
		/// Captured when the transaction starts and replayed whenever it executes, in either
		/// direction.
		/// </summary>
		private SelectionSnapshot _selection;
		private Action<SelectionSnapshot, bool> _setSelection;

		#endregion Private Members

		/// <summary>
		/// Initializes a new <see cref="SpreadsheetSelectionUndoTransaction"/> instance.
		/// </summary>
		/// <param name="spreadsheet">The spreadsheet associated with this instance</param>
		/// <param name="worksheet">The spreadsheet which is being changed</param>
		/// <param name="transaction">The type of the operation of the undo transaction</param>
		/// <param name="additionalInfo">Additional information about the undo operation that can be passed to the description generator.</param>
		/// <param name="affectedRanges">The ranges affected by the undo operation</param>
		/// <param name="selection">The state of the current selection at the time the transaction was started</param>
		/// <param name="setSelection">A delegate that can be used to set the state of the selection</param>
		internal SpreadsheetSelectionUndoTransaction(Spreadsheet spreadsheet, Infragistics.Documents.Excel.Worksheet worksheet, SpreadsheetTransactionOperation transaction, string additionalInfo, SpreadsheetCellRange[] affectedRanges, SelectionSnapshot selection, Action<SelectionSnapshot, bool> setSelection)
			: base(spreadsheet, worksheet, transaction, additionalInfo, affectedRanges)
		{
			// Required because Execute calls the delegate without a null check.
			Infragistics.CoreUtilities.ValidateNotNull(setSelection, "setSelection");

			_setSelection = setSelection;
			_selection = selection;
		}

		/// <summary>
		/// Gets an undo representation for this instance.
		/// </summary>
		/// <param name="executeInfo">Information about the execute context</param>
		/// <returns></returns>
		protected override UndoTransaction CreateExecuteTransaction(UndoExecuteContext executeInfo)
		{
			// The cast holds because the constructor only accepts a Worksheet as the sheet.
			return new SpreadsheetSelectionUndoTransaction(this.Spreadsheet, (Infragistics.Documents.Excel.Worksheet)this.Sheet, this.Operation, this.AdditionalInfo, this.AffectedRanges, _selection, _setSelection);
		}

		/// <summary>
		/// Executes the transaction.
		/// </summary>
		/// <param name="executeInfo">Information about the execute context</param>
		/// <returns>
		/// True if the command was executed and should be added to the redo/undo stack.
		/// </returns>
		protected override bool Execute(UndoExecuteContext executeInfo)
		{
			// Suspends synchronization again on top of the base class, so the selection change
			// below also happens while suspended and before the outer resume.
			Spreadsheet spreadsheet = this.Spreadsheet;
			
			if (spreadsheet != null)
				spreadsheet.SuspendSynchronization();

			try
			{
				bool result = base.Execute(executeInfo);

				// The selection is restored after the base transaction has selected the sheet, so
				// it applies to the sheet that was just made active.
				_setSelection(_selection, false);

				return result;
			}
			finally
			{
				if (spreadsheet != null)
					spreadsheet.ResumeSynchronization( /*keepSelection*/true);
			}
		}
	}
}
