using Infragistics.Documents.Excel;
using Infragistics.Undo;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Common base that lets workbook-level undo units report their sheet through
	/// IWorksheetUndoUnit.
	/// </summary>
	internal abstract class WorkbookUndoUnitBase : UndoUnit, IWorksheetUndoUnit
	{
		#region Constructor
		protected WorkbookUndoUnitBase()
		{ }
		#endregion //Constructor

		#region IWorksheetUndoUnit Members

		/// <summary>
		/// The associated sheet
		/// </summary>
		public abstract Sheet Sheet { get; }
		#endregion
	}

	/// <summary>
	/// Extended implementation for undo unit used in the external API.
	/// </summary>
	internal class WorkbookUndoUnit<TContext, TValue> : WorkbookUndoUnitBase
		where TContext : IChangeInfoContext
	{
		private TContext _context;
		private TValue _oldValue;
		private Workbook _target;
		private ChangeInfo<TContext, TValue> _changeInfo;
		private Sheet _sheet;

		#region Constructor
		/// <summary>
		/// The workbook and sheet are resolved once at construction, so the unit keeps pointing at
		/// them even if the context changes later.
		/// </summary>
		internal WorkbookUndoUnit(TContext context, TValue oldValue, ChangeInfo<TContext, TValue> changeInfo)
		{
			this._context = context;
			this._oldValue = oldValue;
			this._changeInfo = changeInfo;

			this._target = changeInfo.GetWorkbook(context);
			this._sheet = changeInfo.GetSheet(context);
		}
		#endregion //Constructor

		#region Base class overrides

		/// <summary>
		/// Restores the value captured before the change.
		/// </summary>
		protected override bool Execute(UndoExecuteContext executeInfo)
		{
			this._changeInfo.SetValue(_context, this._oldValue);
			// Returning false means this unit itself is not added to the undo/redo stack by this
			// execution.
			return false;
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
			// The spreadsheet is looked up from the workbook each time, so the description comes
			// from the control currently bound to it.
			return SpreadsheetUtilities.GetChangeDescription(SpreadsheetUtilities.GetSpreadsheet(this._target), _changeInfo.ChangeType, _changeInfo.Name);
		}

		public override object Target
		{
			get { return this._target; }
		}
		#endregion //Base class overrides

		#region IWorksheetUndoUnit Members

		public override Sheet Sheet
		{
			get { return this._sheet; }
		}

		#endregion
	}
}
