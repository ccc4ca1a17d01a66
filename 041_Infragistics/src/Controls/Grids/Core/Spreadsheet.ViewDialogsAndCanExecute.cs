/*
 * Connects the spreadsheet control to its view, opens the filter, top-or-bottom and custom sort
 * dialogs, and decides whether commands may run. Setting View also sets ViewResolved, which puts a
 * NullView in place of null, leaves edit mode, rebuilds the sheet manager's render cache and
 * reinitializes the edit managers; dialogs, hit testing and menus then go through ViewResolved.
 * CanExecuteCommand applies three checks in turn: the command's minimum state, command-specific
 * checks on the sheet manager, then vetoes from tab renaming and the cell edit manager. BeginInit
 * and EndInit must be paired, since they suspend and resume synchronization around initialization.
 */
using Infragistics;
using Infragistics.Portable.Runtime;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Dialogs;
using Infragistics.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using System;
using System.Drawing;

namespace Infragistics.Controls.Grids.Core
{
	#region Spreadsheet class

    internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
	{
		#region Properties

        #region Internal

        #region View

        /// <summary>
        /// Holds the view exactly as assigned, which may be null; other members use ViewResolved
        /// instead.
        /// </summary>
        internal ISpreadsheetView View
		{
			get
			{
				return _view;
			}
			set
			{
				_view = value;
				// ViewResolved is updated even for a null value, while the sheet manager and state
				// verification below run only for a non-null view.
				this.ViewResolved = _view;

				if (value != null)
				{
					// The sheet manager is verified here only until the IsInitialized flag is set;
					// VerifyState runs on every non-null assignment.
					if (!this.GetFlag(InternalFlags.IsInitialized))
						this.VerifySheetManager();

					this.VerifyState();
				}
			}
		}

		#endregion //View

		#region ViewResolved

		internal ISpreadsheetView ViewResolved
		{
			get
			{
				return _viewResolved;
			}
			private set
			{
				// Null becomes a new NullView, so once assigned ViewResolved is never null and
				// callers such as HitTest, the dialog methods and CloseMenu use it without null
				// checks. Because each null assignment builds a fresh NullView, assigning null
				// twice runs the setup below twice.
				ISpreadsheetView view = value ?? new NullView(this);

				// Reassigning the same view instance skips the setup, so the edit and render state
				// are kept.
				if (view != _viewResolved || _viewResolved == null)
				{
					// Any edit in progress is ended before the view is swapped, and the edit
					// managers are reinitialized afterwards against the new view.
					this.ForceExitEditMode(false);
					_viewResolved = view;

					// The render cache comes from the new view, but only when a sheet manager
					// already exists.
					if (_sheetManager != null)
						_sheetManager.OwnerState.RenderCache = _viewResolved.CreateRenderCache();

					this.InitializeEditManagers();
				}
			}
		}

		#endregion //ViewResolved

		#region VisualDataManager

		private ISpreadsheetVisualDataManager VisualDataManager
		{
			get
			{
				// Created lazily on first access and reused afterwards.
				if (_visualDataManager == null)
					_visualDataManager = new SpreadsheetVisualDataManager();

				return _visualDataManager;
			}
		}

		#endregion //VisualDataManager

		#endregion //Internal
		#endregion //Properties


		#region Methods



		#region Public

		#region ExportVisualData

		public object ExportVisualData()
		{
			return VisualDataManager.ExportVisualData(this);
		}

		#endregion //ExportVisualData

		#region HitTest

		public SpreadsheetHitTestResult HitTest(System.Drawing.PointF point)
		{
			// Returns null rather than throwing when the resolved view supplies no layout manager.
			var mgr = ViewResolved.GetLayoutManager();
			if (mgr == null)
				return null;

			return mgr.HitTest(point);
		}

		#endregion //HitTest

        #region ShowFilterDialogForWorksheet

        [TSSuppressWidgetMember]
        public void ShowFilterDialogForWorksheet(int relativeColumnIndex, Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption.Custom)
        {
            // This method assumes that the activeWorksheet is not null.
            this.VerifyCanShowFilterDialog();
            // The column index is passed to the view model unchanged; the dialog option defaults
            // to Custom.
            Infragistics.Controls.Grids.Core.Dialogs.FilterDialogViewModel filterDialogViewModel = new Infragistics.Controls.Grids.Core.Dialogs.FilterDialogViewModel(this.ActiveWorksheet, relativeColumnIndex, spreadsheetFilterDialogOption);
            Infragistics.Controls.Grids.Core.ISpreadsheetView view = this.ViewResolved;
            view.ShowFilterDialog(filterDialogViewModel);
        }

        #endregion //ShowFilterDialogForWorksheet

        #region ShowFilterDialogForTable

        [TSSuppressWidgetMember]
        public void ShowFilterDialogForTable(WorksheetTableColumn worksheetTableColumn, Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetFilterDialogOption.Custom)
        {
            // The permission check runs before the argument checks, so it applies even to a null
            // column.
            this.VerifyCanShowFilterDialog();
            if (worksheetTableColumn == null)
            {
                throw new ArgumentNullException();
            }
            // A table column from any other worksheet is rejected with InvalidOperationException,
            // because the dialog is always shown against the active worksheet.
            bool flag = worksheetTableColumn.Worksheet != this.ActiveWorksheet;
            if (flag)
            {
                throw new System.InvalidOperationException("Cannot show the filter dialog for a table column that is not in the active worksheet.");
            }
            Infragistics.Controls.Grids.Core.Dialogs.FilterDialogViewModel filterDialogViewModel = new Infragistics.Controls.Grids.Core.Dialogs.FilterDialogViewModel(worksheetTableColumn, spreadsheetFilterDialogOption);
            Infragistics.Controls.Grids.Core.ISpreadsheetView view = this.ViewResolved;
            view.ShowFilterDialog(filterDialogViewModel);
        }

        #endregion //ShowFilterDialogForTable

        #region ShowTopOrBottomDialogForWorksheet

        [TSSuppressWidgetMember]
        public void ShowTopOrBottomDialogForWorksheet(int relativeColumnIndex)
        {
            // This method assumes that the activeWorksheet is not null.
            this.VerifyCanShowTopOrBottomDialog();
            // Same flow as the filter dialog: verify, build the view model from the active
            // worksheet and column index, then hand it to the resolved view.
            Infragistics.Controls.Grids.Core.Dialogs.TopOrBottomDialogViewModel topOrBottomDialogViewModel = new Infragistics.Controls.Grids.Core.Dialogs.TopOrBottomDialogViewModel(this.ActiveWorksheet, relativeColumnIndex);
            Infragistics.Controls.Grids.Core.ISpreadsheetView view = this.ViewResolved;
            view.ShowTopOrBottomDialog(topOrBottomDialogViewModel);
        }

        #endregion //ShowTopOrBottomDialogForWorksheet

        #region ShowTopOrBottomDialogForTable

        [TSSuppressWidgetMember]
        public void ShowTopOrBottomDialogForTable(WorksheetTableColumn worksheetTableColumn)
        {
            this.VerifyCanShowTopOrBottomDialog();
            if (worksheetTableColumn == null)
            {
                throw new ArgumentNullException();
            }
            // As with the filter dialog, the column's worksheet must be the active worksheet.
            bool flag = worksheetTableColumn.Worksheet != this.ActiveWorksheet;
            if (flag)
            {
                throw new System.InvalidOperationException("Cannot show the Top or Bottom Dialog for a table column that is not in the active worksheet.");
            }
            Infragistics.Controls.Grids.Core.Dialogs.TopOrBottomDialogViewModel topOrBottomDialogViewModel = new Infragistics.Controls.Grids.Core.Dialogs.TopOrBottomDialogViewModel(worksheetTableColumn);
            Infragistics.Controls.Grids.Core.ISpreadsheetView view = this.ViewResolved;
            view.ShowTopOrBottomDialog(topOrBottomDialogViewModel);
        }

        #endregion //ShowTopOrBottomDialogForTable

        #endregion //Public

		#region Internal

		#region ShowCustomSortDialog

		/// <summary>
		/// While the dialog is open, a temporary selection override shows the region being sorted.
		/// The dialog reports region changes through selectAction, and closeCallback restores the
		/// override that was in place before.
		/// </summary>
		internal void ShowCustomSortDialog(SortTargetResult sortTarget)
		{
			VerifyCanShowCustomSortDialog();

			if (sortTarget == null)
				throw new ArgumentNullException("sortTarget");

			var view = this.ViewResolved;
			var sheetManager = this._sheetManager;
			// Saved so the close callback can put back whatever override was active before the
			// dialog opened.
			var oldOverride = sheetManager.ActiveSelectionOverride;

			var activePane = sheetManager.ActivePane;
			Action<WorksheetRegionAddress> selectAction;

			if (activePane == null)
			{
				// With no active pane, region changes from the dialog are ignored and no override
				// is installed.
				selectAction = (_) => { };
			}
			else
			{
				var sel = activePane.Selection;

				// Use the new selected region for the range of the selection.
				// Keep the old active cell.
				// If the old active cell is not contained in the new range, then
				// move it along the edges of the new range to the closest cell that is
				// contained in the new range.
				var oldActiveCell = sel.ActiveCell;

				// The new override is installed at once, before the dialog is shown, so the
				// displayed selection comes from it and not from the pane's own selection.
				var newSelOverride = new SpreadsheetSelection(this, sheetManager.ActivePane, true);
				sheetManager.ActiveSelectionOverride = newSelOverride;

				selectAction = (selectedRegion) =>
				{
					// Invalid regions are ignored, and the override keeps its last selection.
					if (selectedRegion.IsValid)
					{
						var newRange = SpreadsheetUtilities.ToSheetCellRange(selectedRegion);

						var row = oldActiveCell.Row;
						var col = oldActiveCell.Column;

						if (!newRange.Contains(row, col))
						{
							var startRow = newRange.FirstRow;
							var startCol = newRange.FirstColumn;
							var endRow = newRange.LastRow;
							var endCol = newRange.LastColumn;

							// Clamps the old active cell into the new range. For example, with
							// rows 5–10, columns 2–4 and an old active cell at row 12, column 1,
							// the active cell becomes row 10, column 2.
							col = Math.Max(startCol, Math.Min(endCol, col));
							row = Math.Max(startRow, Math.Min(endRow, row));
						}

						// The active cell is captured once when the dialog opens, so each region
						// change clamps from that original cell, not from the result of the
						// previous change.
						newSelOverride.ResetSelection(newRange, new SpreadsheetCell(row, col), false);
					}
				};
			}

            SortDialogViewModel sortDialog = new SortDialogViewModel(this, sortTarget, selectAction);

			// Runs on close even when no override was installed; in that case it just reassigns
			// the value it saved.
			Action closeCallback = () =>
			{
				sheetManager.ActiveSelectionOverride = oldOverride;
			};

			// The view receives both the view model and the close callback, so restoring the
			// selection depends on the view invoking the callback.
			view.ShowCustomSortDialog(sortDialog, closeCallback);
		}

		#endregion //ShowCustomSortDialog

		#region OnDetachedFromUI

		[DontObfuscate]
		internal void OnDetachedFromUI()
		{
		}

        #endregion //OnDetachedFromUI

        #region OnAttachedToUI

        [DontObfuscate]
		internal void OnAttachedToUI()
		{

		}

		#endregion //OnAttachedToUI

		#region ActivatePane

		/// <summary>
		/// Goes through the explicit ISpreadsheetPaneOwner implementation;
		/// EnterEditModeForDoubleClick relies on the returned bool to decide whether editing may
		/// begin.
		/// </summary>
		internal bool ActivatePane(SpreadsheetPane pane)
		{
			var mgr = this._sheetManager;
			return ((ISpreadsheetPaneOwner)mgr).ActivatePane(pane);
		}

		#endregion //ActivatePane

		#region BeginInit

		internal void BeginInit()
		{
			// We shouldn't silently swallow this invalid operation. Even if the control is just initialized, something tried to set this
			// while the control was initializing. This indicates indeterminate state, so we should throw this time.
			if (this.GetFlag(InternalFlags.IsInitializing))
				throw new InvalidOperationException();

			// Synchronization stays suspended until EndInit resumes it, so every BeginInit must be
			// matched by an EndInit.
			this.SuspendSynchronization();
			this.SetFlag(InternalFlags.IsInitializing, true);
		}

		#endregion //BeginInit

		#region BringIntoView

		internal void BringIntoView(SpreadsheetPane pane, SpreadsheetCell cell, float columnPosition, float horizontalPosInCell, float rowPosition, float verticalPosInCell)
		{
			// If _sheetManager is still null after verification, the call does nothing.
			VerifySheetManager();

			if (this._sheetManager != null)
				this._sheetManager.BringIntoView(pane, cell, columnPosition, horizontalPosInCell, rowPosition, verticalPosInCell);
		}

		#endregion //BringIntoView

		#region CanUndoOrRedo

		internal bool CanUndoOrRedo(bool undo, bool verify)
		{
			// When verify is false, the stored flag is read as is, without calling
			// VerifyCanUndoRedo.
			if (verify)
				this.VerifyCanUndoRedo();

			var flag = undo
				? InternalFlags.CanUndo
				: InternalFlags.CanRedo;

			return this.GetFlag(flag);
		}

		#endregion //CanUndoOrRedo

		#region CanExecuteCommand

		internal bool CanExecuteCommand(SpreadsheetCommandType command, object commandParameter, bool canQueryEditManager = true)
		{
			// The state is computed once and passed to the overload, which callers can also use
			// directly with a state they already hold.
			var currentState = this.GetCurrentState(command, commandParameter);
			return CanExecuteCommand(command, commandParameter, currentState, canQueryEditManager);
		}
		internal bool CanExecuteCommand(SpreadsheetCommandType command, object commandParameter, LongValue currentState, bool canQueryEditManager = true)
		{
			// The minimum-state check comes first; the command-specific checks below can only
			// further restrict a command that passes it.
			if (!this._commands.DoesMinimumStateMatch((int)command, currentState))
				return false;

			switch (command)
			{
				case SpreadsheetCommandType.OpenHyperlink:
					if (!this.CanOpenHyperlink())
						return false;
					break;

				case SpreadsheetCommandType.RemoveHyperlinks:
					// A null sheet manager lets this command through, whereas the table row,
					// filter and sort-criteria cases reject it when the manager is null.
					if (this._sheetManager != null && !this._sheetManager.CanRemoveHyperlinks(true))
						return false;
					break;

                case SpreadsheetCommandType.AddTableRow:
                case SpreadsheetCommandType.InsertTableRows:
                case SpreadsheetCommandType.DeleteTableRows:
                    // The argument is true for AddTableRow and InsertTableRows and false for
                    // DeleteTableRows.
                    if (this._sheetManager == null || !this._sheetManager.CanInsertOrDeleteTableRows(command != SpreadsheetCommandType.DeleteTableRows))
						return false;
					break;

                case SpreadsheetCommandType.ClearAllFilterAndSort:
				case SpreadsheetCommandType.ReapplyFilterAndSort:
					if (this._sheetManager == null || !this._sheetManager.HasAnySortOrFilterCriteria(false))
						return false;
					break;

				case SpreadsheetCommandType.ClearFilter:
					// The cell taken from the command parameter decides which filter criteria are
					// checked; the command is allowed only when the call returns true.
					if (this._sheetManager == null || !this._sheetManager.RemoveFilterCriteria(true, GetCellFromCommandParameter(commandParameter)))
						return false;
					break;

				case SpreadsheetCommandType.SortDescending:
				case SpreadsheetCommandType.SortAscending:
				case SpreadsheetCommandType.SortByCellColor:
				case SpreadsheetCommandType.SortByCellFontColor:
				case SpreadsheetCommandType.SortByCellIcon:
				case SpreadsheetCommandType.ShowCustomSortDialog:
					// A cell from the parameter is required only when the RegionIsValid bit is set
					// in the high part of the state; without that bit, these sort commands pass
					// this check.
					if ((currentState.High & (int)SortCommandState.RegionIsValid) != 0 && !this.TryGetCellFromCommandParameter(commandParameter).HasValue)
						return false;

					break;

				case SpreadsheetCommandType.Paste:
					if (IsClipboardEmpty())
						return false;
					break;

				case SpreadsheetCommandType.InsertCells:
				case SpreadsheetCommandType.DeleteCells:
					// The argument is true only for InsertCells, so one manager query serves both
					// commands.
					if (this._sheetManager != null && !this._sheetManager.CanInsertOrDeleteCells(command == SpreadsheetCommandType.InsertCells))
						return false;
					break;

				case SpreadsheetCommandType.MergeCellsAcross:
				case SpreadsheetCommandType.MergeCellsAndCenter:
				case SpreadsheetCommandType.MergeCells:
				case SpreadsheetCommandType.UnmergeCells:
					if (this._sheetManager != null && !this._sheetManager.CanPerformMerge())
						return false;
					break;

				case SpreadsheetCommandType.DeleteWorksheets:
					// Deleting is refused when every visible sheet is selected.
					if (SpreadsheetUtilities.AreAllVisibleSheetsSelected(this.Workbook))
						return false;
					break;
			}

			// While a sheet tab is being renamed, Undo and Redo are disabled whatever the earlier
			// checks decided.
			if (this.TabInEdit != null)
			{
				if (command == SpreadsheetCommandType.Undo ||
					command == SpreadsheetCommandType.Redo)
				{
					return false;
				}
			}

			// The cell edit manager gets the final veto, but only while a cell is being edited and
			// the caller allows the query.
			if (canQueryEditManager && this.IsInEditMode && !this._cellEditManager.CanExecuteCommand(command))
				return false;

			return true;
		}

		#endregion //CanExecuteCommand

		#region CanResizeHeader

		internal bool CanResizeHeader(bool isRow)
		{
			if (this._sheetManager == null)
				return false;

            // A protected or undetermined result (anything but false) requires the matching
            // FormatRows or FormatColumns permission. That permission must be exactly true, so a
            // null state also blocks resizing.
            if (this._sheetManager.AreSelectedTabsProtected() != false)
			{
				var protectionType = isRow
					? WorksheetProtectionType.FormatRows
					: WorksheetProtectionType.FormatColumns;
				if (this._sheetManager.GetSelectedTabProtectionState(protectionType) != true)
				{
					return false;
				}
			}

			return true;
		}

		#endregion //CanResizeHeader

		#region CanSelect

		internal bool CanSelect(SpreadsheetCellRange range)
		{
			// Selection is refused when there is no sheet manager; the cell overload below follows
			// the same rule.
			return this._sheetManager != null && this._sheetManager.CanSelect(range);
		}

		internal bool CanSelect(SpreadsheetCell cell)
		{
			return this._sheetManager != null && this._sheetManager.CanSelect(cell);
		}

		#endregion //CanSelect

		#region CloseMenu

		internal void CloseMenu()
		{
			this._viewResolved.CloseMenu();
		}

		#endregion //CloseMenu

		#region DirtyCanUndoRedoState

		internal void DirtyCanUndoRedoState()
		{
			// Only queues the invalidation; the CanUndo and CanRedo flags are not recomputed here.
			this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged | InternalFlags.NeedsCanUndoRedoVerification);
		}

		#endregion //DirtyCanUndoRedoState

		#region EndInit

		internal void EndInit()
		{
			// The initializing flag is cleared before synchronization resumes with true.
			this.SetFlag(InternalFlags.IsInitializing, false);
			this.ResumeSynchronization(true);
		}

		#endregion //EndInit

		#region EndTabRenaming

		internal bool EndTabRenaming(bool cancel, bool force = false, bool skipChangeFocus = false)
		{
			// Returns the tab edit manager's result without further handling.
			return this._tabEditManager.EndEdit(cancel, force, skipChangeFocus);
		}

		#endregion //EndTabRenaming

		#region EnsureIsInView

		internal void EnsureIsInView(SpreadsheetCell cell)
		{
			var pane = this.ActivePane;
			// Only cells outside the active pane's visible range are scrolled. The 0.5 positions
			// center the cell, and nothing happens when there is no active pane.
			if (pane != null && !pane.VisibleRange.Contains(cell))
                this.BringIntoView(pane, cell, 0.5f, 0.5f, 0.5f, 0.5f);
		}

		#endregion //EnsureIsInView

		#region EnterEditModeForDoubleClick

		internal void EnterEditModeForDoubleClick(PointF relativePt, SpreadsheetPane pane)
		{
			// only do something if the pane was double clicked in.
			if (this._sheetManager != null && this._sheetManager.Panes.Contains(pane))
			{
				// Modified the condition so that the pane was double clicked in is active first before
				// beginning an edit operation. If the manager cannot set its active pane for any reasone,
				// we shouldn't be beginning an edit operation.
				//
				if (this._sheetManager.ActivePane == pane || this.ActivatePane(pane))
				{
					// The point is divided by each scroll region's zoom level to get unzoomed
					// offsets. The lookups only confirm that the point lands on a row and a
					// column; the cell that is edited is the pane's active cell.
					double rowIndexD = relativePt.Y / pane.RowScrollRegion.ZoomLevel;
					double colIndexD = relativePt.X / pane.ColumnScrollRegion.ZoomLevel;
					WorksheetItemPosition itemPositionRow, itemPositionCol;
					bool isRowInView = pane.RowScrollRegion.TryGetItemFromRelativeOffset(rowIndexD, out itemPositionRow);
					bool isColInView = pane.ColumnScrollRegion.TryGetItemFromRelativeOffset(colIndexD, out itemPositionCol);

					if (isRowInView && isColInView)
					{
						var cell = pane.ActiveSelection.ActiveCell;

						// Set isInitiallyEmpty to true when the value of the cell is null. This is an optimization
						// so we don't check to see if the value of the cell is empty when performing validation.
						bool isInitiallyEmpty = this._sheetManager.GetCellValue(cell) == null;
						// The caret is positioned only if BeginEdit succeeds.
						if (this._cellEditManager.BeginEdit(cell, isInitiallyEmpty, null))
						{
							// caret needs to be positioned after edit operation starts because value of the edit box
							// isn't set untill then.
							this._cellEditManager.PositionCaret(relativePt, true);
						}
					}
				}
			}
		}

		#endregion //EnterEditModeForDoubleClick

		#region ExecuteCommand

		internal bool ExecuteCommand(SpreadsheetCommandType command, object commandParameter, object sourceElement)
		{
			// Mirrors CanExecuteCommand: the state is computed once and then passed to the
			// overload that takes it.
			var currentState = this.GetCurrentState(command, commandParameter);
			return ExecuteCommand(command, commandParameter, sourceElement, currentState);
		}

        #endregion //ExecuteCommand
        #endregion //Internal
        #endregion //Methods

    }

	#endregion //Spreadsheet class
}
