using System;
using Infragistics.Documents.Excel;
using Infragistics.Undo;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Extended implementation for undo unit used by the spreadsheet.
	/// </summary>
	/// <seealso cref="Infragistics.Undo.UndoTransaction" />
	/// <seealso cref="Infragistics.Controls.Grids.Core.IWorksheetUndoUnit" />
	internal class SpreadsheetUndoTransaction : UndoTransaction, IWorksheetUndoUnit
	{
		#region Private Members

		/// <summary>
		/// Held weakly so that undo history kept on the stack does not keep the spreadsheet control
		/// alive; the target may be gone by the time the unit runs.
		/// </summary>
		private readonly WeakReference _spreadsheet;

		#endregion Private Members

		#region Protected Members

		/// <summary>
		/// Contains the ranges affected by the undo transaction.
		/// </summary>
		protected readonly SpreadsheetCellRange[] AffectedRanges;

		/// <summary>
		/// Contains the target sheet
		/// </summary>
		protected readonly Sheet Sheet;

		/// <summary>
		/// Contains the type of the operation.
		/// </summary>
		protected readonly SpreadsheetTransactionOperation Operation;

		/// <summary>
		/// Contains additional information that can be used during the description generation
		/// </summary>
		protected readonly string AdditionalInfo;

		#endregion //Protected Members

		#region Constructor

		/// <summary>
		/// The sheet must not be null, while the spreadsheet may be; without a spreadsheet the undo
		/// still runs but skips suspending synchronization.
		/// </summary>
		internal SpreadsheetUndoTransaction(Spreadsheet spreadsheet, Sheet sheet, SpreadsheetTransactionOperation transaction, string additionalInfo, SpreadsheetCellRange[] affectedRanges)
			: base(null, null)
		{
			Infragistics.CoreUtilities.ValidateNotNull(sheet, "sheet");

			// A null spreadsheet is kept as a null reference rather than wrapped, so the
			// Spreadsheet property returns null for it too.
			this._spreadsheet = spreadsheet == null ? null : new WeakReference(spreadsheet);
			this.AdditionalInfo = additionalInfo;
			this.Operation = transaction;
			this.AffectedRanges = affectedRanges;
			this.Sheet = sheet;
		}

		#endregion //Constructor

		#region Base class overrides

		/// <summary>
		/// Gets an undo representation for this instance.
		/// </summary>
		/// <param name="executeInfo">Information about the execute context</param>
		/// <returns></returns>
		protected override UndoTransaction CreateExecuteTransaction(UndoExecuteContext executeInfo)
		{
			// The opposite (redo or undo) transaction carries the same sheet, operation, info and
			// ranges, so both directions show the same description and reactivate the same sheet.
			return new SpreadsheetUndoTransaction(this.Spreadsheet, this.Sheet, this.Operation, this.AdditionalInfo, this.AffectedRanges);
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
			Spreadsheet spreadsheet = this.Spreadsheet;
			// Synchronization is suspended while the child units replay, so the view is not
			// refreshed once per unit.
			if (spreadsheet != null)
				spreadsheet.SuspendSynchronization();
			try
			{
				bool result = base.Execute(executeInfo);
				
				// The workbook is read after the child units run, since they may change which
				// sheet is selected.
				Workbook workbook = this.Sheet.Workbook;
				
				// If the target sheet is no longer the active sheet, then apply a behavior similar to Excel 
				// i.e. change the active sheet to the one we just changed
				if (workbook != null)
					workbook.WindowOptions.SelectedSheet = this.Sheet;

				// The result of the base execution is returned unchanged; switching the selected
				// sheet does not affect whether the unit is recorded.
				return result;
			}
			finally
			{
				// Resumed in finally so that an exception from a child unit does not leave the
				// spreadsheet suspended; keepSelection preserves the selection set during
				// execution.
				if (spreadsheet != null)
					spreadsheet.ResumeSynchronization( /*keepSelection*/true);
			}
		}

		/// <summary>
		/// Gets a string representation of the operation represented by the undo command.
		/// </summary>
		/// <param name="itemType">The type of the operation that the item ill perform when it's executed.</param>
		/// <param name="detailed">
		/// True if a detailed description should be returned.
		/// For example detailed descriptions are displayed in tooltips.
		/// </param>
		/// <returns></returns>
		public override string GetDescription(UndoHistoryItemType itemType, bool detailed)
		{
			// The resource key is built from the enum name, so each
			// SpreadsheetTransactionOperation value needs a matching "Undo_" resource entry.
			string operation = "Undo_" + this.Operation;

			string ranges = this.GetRangesString(this.AffectedRanges);
			return SpreadsheetUtilities.GetResourceString(this.Spreadsheet, operation, ranges, this.AdditionalInfo);
		}
		#endregion //Base class overrides

		#region Properties

		/// <summary>
		/// Gets the spreadshed instance associated with this unit.
		/// </summary>
		protected Spreadsheet Spreadsheet
		{
			// Returns null once the spreadsheet has been collected or if none was supplied, so
			// callers must check for null.
			get { return Infragistics.CoreUtilities.GetWeakReferenceTargetSafe(this._spreadsheet) as Spreadsheet; }
		}
		#endregion //Properties

		#region Methods

		#region IInteractionsProvider Members

		/// <summary>
		/// Returns a string containing the specified ranges.
		/// </summary>
		/// <param name="ranges"></param>
		/// <returns></returns>
		protected string GetRangesString(SpreadsheetCellRange[] ranges)
		{
			Workbook workbook = this.Sheet.Workbook;

			// A sheet with no workbook falls back to R1C1 notation, so its ranges print in that
			// form in descriptions.
			CellReferenceMode referenceMode = workbook != null ? workbook.CellReferenceMode : CellReferenceMode.R1C1;

			// Multiple ranges are joined with commas into a single string for the description.
			return SpreadsheetCellRange.ToString(ranges, referenceMode, ',');
		}
		#endregion //IInteractionsProvider Members	
	
		#endregion //Methods

		#region IWorksheetUndoUnit Members

		Sheet IWorksheetUndoUnit.Sheet
		{
			get { return this.Sheet; }
		}

		#endregion
	}
}
