/*
 * Connects the shared worksheet-tab renaming logic to the control's embeddable tab edit elements.
 * Entering and leaving edit mode are passed to the control. The current text comes from the live
 * editor while its element is editing, and from the worksheet name otherwise. A tab can be edited
 * only when the control has an edit element for it.
 */
using System.Windows.Forms;
using Infragistics.Controls.Grids.Core;
using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	internal class WfSpreadsheetTabEditManager : SpreadsheetTabEditManager
	{
		private UltraSpreadsheet _control;

		#region Constructor

		internal WfSpreadsheetTabEditManager( UltraSpreadsheet control )
			: base( control.Implementation )
		{
			_control = control;
		}

		#endregion // Constructor

		#region Base Overrides

		/// <summary>
		/// Tab renaming is always on for this control.
		/// </summary>
		internal override bool IsEditingSupported
		{
			get { return true; }
		} 

		#endregion // Base Overrides

		#region Methods

		#region Private/Internal

		#region OnExitedEditMode

		protected override void OnExitedEditMode( SpreadsheetTabInfo tab, bool skipChangeFocus )
		{
			EmbeddableUIElementBase ele = _control.GetTabItemEditElement( tab );
			// Leaving edit mode goes through the control's current-editor exit rather than through
			// the tab's own element.
			_control.ExitEditModeOnCurrentEditorIfNeeded( true, false );
		}

		#endregion // OnExitedEditMode

		#region OnEnteredEditMode

		protected override void OnEnteredEditMode( SpreadsheetTabInfo tab, string initialText, int maxLength )
		{
			EmbeddableUIElementBase ele = _control.GetTabItemEditElement( tab );

			// The control puts the tab's edit element into edit mode. The initialText and
			// maxLength arguments are not used here.
			_control.EnterEditModeOnEditor( ele, true );
		}
		#endregion // OnEnteredEditMode
		#region ShouldSkipExitEditPrompts

		protected override bool ShouldSkipExitEditPrompts( SpreadsheetTabInfo tab )
		{
			// Exit prompts are never skipped for any tab.
			return false;
		}

		#endregion // ShouldSkipExitEditPrompts
		#region GetCurrentEditText
		protected override string GetCurrentEditText()
		{
			var tab = this.TabInEdit;
			EmbeddableUIElementBase ele = _control.GetTabItemEditElement( tab );

			// If the element is missing or not editing, the worksheet's current name is returned
			// instead.
			return ele != null && ele.IsInEditMode
				? ele.Editor.CurrentEditText
				: tab.Worksheet.Name;
		}
		#endregion // GetCurrentEditText

		#region SelectAllText
		protected override void SelectAllText()
		{
			var tab = this.TabInEdit;
			EmbeddableUIElementBase ele = _control.GetTabItemEditElement( tab );
			ele.Editor.Focus();
			ele.Editor.SelectAll();
		}
		#endregion // SelectAllText
		#region CanEditTab
		protected override bool CanEditTab(SpreadsheetTabInfo tab)
		{
			EmbeddableUIElementBase ele = _control.GetTabItemEditElement( tab );

			// Tabs without an edit element on the control cannot be renamed.
			return null != ele;
		}
		#endregion // CanEditTab

		#endregion // Private/Internal

		#endregion // Methods
	}
}
