using Infragistics.Undo;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Implements a custom undo transaction for doing post-processing after an undo transaction has been executed.
	/// This includes things like selection and setting the active sheet.
	/// </summary>
	internal class WorksheetUndoTransaction : UndoTransaction
	{
		/// <summary>
		/// Initializes a new <see cref="WorksheetUndoTransaction"/>
		/// </summary>
		/// <param name="description">The description</param>
		internal WorksheetUndoTransaction(string description)
			: base(description, description)
		{
		}

		/// <summary>
		/// Gets an undo representation for this instance.
		/// </summary>
		/// <param name="executeInfo">Information about the execute context</param>
		/// <returns></returns>
		protected override UndoTransaction CreateExecuteTransaction(UndoExecuteContext executeInfo)
		{
			return new WorksheetUndoTransaction(this.Description);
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
			bool result = base.Execute(executeInfo);

			// If the derived class implements IWorksheetUndoUnit this will return the 
			// sheet it is associated with
			Sheet sheet = null;
			// Only true for a subclass that also implements IWorksheetUndoUnit; this class itself
			// does not.
			if (this is IWorksheetUndoUnit)
				sheet = ((IWorksheetUndoUnit)this).Sheet;
			else
			{
				// otherwise try to get the first Sheet from
				// the unit's subordinate ones
				for (int i = 0; i < this.Units.Count; i++)
				{
					// The first child unit that reports a sheet wins; later ones are ignored even
					// if they name other sheets.
					IWorksheetUndoUnit worksheetUnit = this.Units[i] as IWorksheetUndoUnit;
					if (worksheetUnit != null)
					{
						sheet = worksheetUnit.Sheet;
						// Stops at the first match even when its Sheet is null, so in that case no
						// sheet gets activated.
						break;
					}
				}
			}

			// With no sheet found, the selected sheet stays as it is.
			if (sheet != null)
			{
				Workbook workbook = sheet.Workbook;

				// If the target sheet is no longer the active sheet, then apply a behavior similar to Excel 
				// i.e. change the active sheet to the one we just changed
				if (workbook != null)
					workbook.WindowOptions.SelectedSheet = sheet;
			}
			
			return result;
		}
	}
}
