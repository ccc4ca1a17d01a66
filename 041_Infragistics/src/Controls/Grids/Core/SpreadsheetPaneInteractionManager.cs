/*
 * Picks which cell-area operation handles an input over a pane, checking in a fixed order. A plain
 * left double click outside edit mode enters edit mode first. Then a press over a drop-down
 * button, then a right press, then any point within the laid-out rows and columns for selection.
 * The four operations are created once and reused for every input; null means no operation
 * applies.
 */
using System;
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Core;
using Infragistics.Shared;
using Infragistics.Documents.Excel;
using Infragistics.Portable;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Manages user interaction for a <see cref="SpreadsheetPane"/>.
    /// </summary>
    internal class SpreadsheetPaneInteractionManager : SpreadsheetInteractionManager<SpreadsheetPane>
    {
        #region Fields

        private SpreadsheetEnterEditModeOperation _editModeOperation;
        private SpreadsheetCellSelectionOperation _selectionOperation;
        private SpreadsheetCellContextMenuOperation _contextMenuOperation;
        private SpreadsheetCellDropDownOperation _dropDownOperation;

        #endregion Fields
        #region Constructor

        internal SpreadsheetPaneInteractionManager(SpreadsheetPane pane, ISpreadsheetInteractionManagerOwner owner)
            : base(pane, owner)
        {
            this._editModeOperation = new SpreadsheetEnterEditModeOperation();
            this._selectionOperation = new SpreadsheetCellSelectionOperation();
            this._contextMenuOperation = new SpreadsheetCellContextMenuOperation();
            this._dropDownOperation = new SpreadsheetCellDropDownOperation();
        }

        #endregion Constructor
        #region Properties

        #region Internal
        internal override Spreadsheet Control
        {
            // The control is reached through the pane's selection and cast to Spreadsheet.
            get { return (Spreadsheet)this.View.Selection.Spreadsheet; }
        }
        #endregion Internal

        #endregion Properties

        #region Methods

        #region Internal

        internal override SpreadsheetMouseOperation<SpreadsheetPane> GetMouseOperation(InputProxy proxy)
        {
            bool isTextBoxVisible = this.Control != null && this.Control.IsInEditMode;

            // Only an unmodified left double click counts; a third click or a held Ctrl or Shift
            // falls through to the later checks.
            bool shouldEnterEdit = !isTextBoxVisible
                && proxy.IsInputContactPressed()
                && proxy.GetChangeType() == InputContactChangeType.MouseLeftButton
                && proxy.GetModifierKeys() == ModifierKeys.None
                && proxy.GetInputClickCount() == 2;
          
            if (shouldEnterEdit)
            {
                return this._editModeOperation;
            }

            var p = proxy.GetRelativePoint();

            var pane = this.View;
            var dropDownButtons = pane.DropDownButtons;
            // Drop-down buttons are hit-tested before the right-button check, so a right press on
            // a button also gets the drop-down operation.
            for (int i = 0; i < dropDownButtons.Count; i++)
            {
                var ddb = dropDownButtons[i];
                if (ddb.RenderBounds.Contains(p.X, p.Y))
                {
                    return this._dropDownOperation;
                }
            }

            if (proxy.IsInputContactPressed() && proxy.GetChangeType() == InputContactChangeType.MouseRightButton)
            {
                return this._contextMenuOperation;
            }

            var rowScrollRegion = pane.RowScrollRegion;

            // Selection needs at least one row and one column laid out.
            if (rowScrollRegion.ItemPositions.Count > 0)
            {
                var columnScrollRegion = pane.ColumnScrollRegion;
                // The limits are the offsets GetRelativeOffset gives for the last row and last
                // column, scaled by zoom. If the last column's offset is 200 at zoom 1.5, any X up
                // to 300 is inside. Points beyond the last row or column return null.
                if (columnScrollRegion.ItemPositions.Count > 0
                    && p.X <=
                    (columnScrollRegion.GetRelativeOffset(columnScrollRegion.ItemPositions.Last(), false, true) *
                    columnScrollRegion.ZoomLevel)
                    && p.Y <=
                    (rowScrollRegion.GetRelativeOffset(rowScrollRegion.ItemPositions.Last(), false, true) *
                    rowScrollRegion.ZoomLevel))
                {
                    return this._selectionOperation;
                }
            }
            return null;
        }
        #endregion

        #endregion Methods
    }
}
