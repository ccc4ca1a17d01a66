using System;
using Infragistics.Win.IGControls;


namespace Infragistics.Win.UltraWinSpreadsheet
{
    /// <summary>
    /// Args for SpreadsheetContextMenuOpening event.
    /// </summary>
    public class SpreadsheetContextMenuOpeningEventArgs : EventArgs
    {
        /// <summary>
        /// Member variable for <see cref="ContextMenu"/> property
        /// </summary>
        IGContextMenu contextMenu;

        /// <summary>
        /// Member variable for <see cref="MenuArea"/> property
        /// </summary>
        SpreadsheetContextMenuArea spreadsheetContextMenuArea;

        /// <summary>
        /// Member variable for <see cref="Context"/> property
        /// </summary>
        object context;

        /// <summary>
        /// Initialize an instance of the Event Arguments.
        /// </summary>
        /// <param name="contextMenu"></param>
        /// <param name="spreadsheetContextMenuArea"></param>
        /// <param name="context"></param>
        public SpreadsheetContextMenuOpeningEventArgs(IGContextMenu contextMenu, SpreadsheetContextMenuArea spreadsheetContextMenuArea, object context)
        {
            // Values are stored exactly as passed, with no null checks. ContextMenu and Context
            // can be null if the raiser passes null.
            this.contextMenu = contextMenu;
            this.spreadsheetContextMenuArea = spreadsheetContextMenuArea;
            this.context = context;

        }

        /// <summary>
        /// Returns the <see cref="IGContextMenu"/>
        /// </summary>
        public IGContextMenu ContextMenu
        {
            // Returns the same menu instance the raiser supplied, not a copy.
            get { return contextMenu; }

        }

        /// <summary>
        /// Returns the <see cref="UltraWinSpreadsheet.SpreadsheetContextMenuArea"/> the mouse was over to display the Context Menu.
        /// </summary>
        public SpreadsheetContextMenuArea MenuArea
        {
            get { return spreadsheetContextMenuArea; }

        }

        /// <summary>
        /// Returns the Context the mouse was over to display the Context Menu.  This object depends on the <see cref="MenuArea"/> the cell was clicked on.
        /// </summary>
        /// <remarks>
        /// <para><see cref="SpreadsheetContextMenuArea.Cell"/>, Context is <see cref="Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell"/>.</para>
        /// <para><see cref="SpreadsheetContextMenuArea.ColumnHeader"/>, Context is <see cref="Infragistics.Win.UltraWinSpreadsheet.SpreadsheetColumn"/>.</para>
        /// <para><see cref="SpreadsheetContextMenuArea.RowHeader"/>, Context is <see cref="Infragistics.Win.UltraWinSpreadsheet.SpreadsheetRow"/>.</para>
        /// <para><see cref="SpreadsheetContextMenuArea.WorksheetTab"/>, Context is <see cref="Infragistics.Documents.Excel.Worksheet"/>.</para>
        /// </remarks>
        public object Context
        {
            // The static type is object, and the runtime type depends on MenuArea as listed in the
            // remarks. Check MenuArea before casting, or the cast may fail.
            get { return context; }

        }
    }
}
