/*
 * Keeps the spreadsheet control in step with its tab manager, sheet manager and workbook,
 * navigates hyperlinks, and exposes the control's events. VerifyStateImpl is a single pass that
 * consumes pending "Needs…" and "…Changed" flags inside an IsVerifyingState guard. It then raises
 * the workbook-dirtied notification and any deferred events outside that guard. VisitHyperlink
 * turns a hyperlink into either a selection inside this workbook, applied through
 * SetSelectionImpl, or an external launch through VisitHyperlinkAddress. The nested WorkbookOwner
 * receives change callbacks from the workbook and routes them into the cached undo manager, the
 * sheet manager and the owning Spreadsheet.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Grids.Core
{
    internal partial class Spreadsheet : Infragistics.PropertyChangeNotifierExtended, Infragistics.Portable.Runtime.IWidgetInternalObject
    {
        #region Methods

        #region Private

        /// <summary>
        /// Runs every pending state update in a fixed order. The tab and sheet managers are
        /// verified first so that later steps read current data. Most "Needs…" flags are cleared
        /// before their work runs, so a request raised again while that work runs stays set for a
        /// later pass instead of being erased.
        /// </summary>
        private void VerifyStateImpl()
        {
            // Cancels any queued deferred operation first, since the verification it stands for is
            // being done synchronously now.
            _deferredValidationOperation.CancelPendingOperation();

            // Keeps the previous flag value so the finally block restores it rather than clearing
            // it, which matters when this pass is entered while another one is already marked as
            // running.
            bool wasVerifyingState = this.GetFlag(InternalFlags.IsVerifyingState);

            try
            {
                this.SetFlag(InternalFlags.IsVerifyingState, true);

                _tabManager.VerifyState();
                // After this call _sheetManager may be null, so each use of it below is guarded.
                this.VerifySheetManager();

                if (_sheetManager != null)
                    _sheetManager.VerifyBeforeMeasure();

                if (_sheetManager != null)
                    _sheetManager.VerifyActivePane(activeTableChanged: false);

                this.VerifyCanUndoRedo();

                // Copies the tab manager's active tab into ActiveWorksheet. A missing tab gives a
                // null worksheet. The flag is cleared only after the property is set.
                if (this.GetFlag(InternalFlags.ActiveTabChanged))
                {
                    SpreadsheetTabInfo activeTab = _tabManager.ActiveTab;
                    this.ActiveWorksheet = activeTab != null ? activeTab.Worksheet : null;
                    this.SetFlag(InternalFlags.ActiveTabChanged, false);
                }

                if (this.GetFlag(InternalFlags.SelectedTabsChanged))
                {
                    // Snapshots the selected tabs' worksheets into a new array in the tab
                    // manager's order.
                    this.SelectedWorksheets = _tabManager.SelectedTabs.Select(t => t.Worksheet).ToArray();
                    this.SetFlag(InternalFlags.SelectedTabsChanged, false);
                }

                if (this.GetFlag(InternalFlags.NeedsZoomLevelInitialization))
                {
                    this.SetFlag(InternalFlags.NeedsZoomLevelInitialization, false);
                    // InitializeFromSheetManager is given the matching IsInitializing flag and a
                    // lambda that copies the worksheet's display setting into the control
                    // property. The gridline and header steps below follow the same pattern.
                    this.InitializeFromSheetManager(InternalFlags.IsInitializingZoomLevel, ws => this.ZoomLevel = ws.DisplayOptions.MagnificationInNormalView);
                }

                if (this.GetFlag(InternalFlags.NeedsInputMsgPosInitialization))
                {
                    this.SetFlag(InternalFlags.NeedsInputMsgPosInitialization, false);
                    // With no sheet manager the position becomes null rather than keeping an old
                    // value.
                    this.ValidationInputMessagePosition = _sheetManager != null ? _sheetManager.ActiveCellInputMessagePosition : null;
                }

                if (this.GetFlag(InternalFlags.NeedsShowGridlinesInitialization))
                {
                    this.SetFlag(InternalFlags.NeedsShowGridlinesInitialization, false);
                    this.InitializeFromSheetManager(InternalFlags.IsInitializingShowGridlines, ws => this.AreGridlinesVisible = ws.DisplayOptions.ShowGridlines);
                }

                if (this.GetFlag(InternalFlags.NeedsShowHeadersInitialization))
                {
                    this.SetFlag(InternalFlags.NeedsShowHeadersInitialization, false);
                    this.InitializeFromSheetManager(InternalFlags.IsInitializingShowHeaders, ws => this.AreHeadersVisible = ws.DisplayOptions.ShowRowAndColumnHeaders);
                }

                // Notifies both the selection's cell format and the editor's font properties, so
                // bindings to either pick up a format change.
                if (this.GetFlag(InternalFlags.NeedsFormatChangeNotification))
                {
                    this.SetFlag(InternalFlags.NeedsFormatChangeNotification, false);

                    _activeSelectionCellFormat.SendChangeNotification();
                    _cellEditManager.SendEditFontChangeNotifications();
                }

                if (this.GetFlag(InternalFlags.NeedsFormulaBarValueVerification))
                {
                    this.SetFlag(InternalFlags.NeedsFormulaBarValueVerification, false);

                    _cellEditManager.UpdateFormulaText();
                }

                // Works out the name box text in order of precedence. First comes a table whose
                // data area equals the selection, then a named reference whose region equals it,
                // then a single-cell named reference at the active cell, and finally the address
                // of the active range's upper-left cell. A null selection leaves the text null.
                if (this.GetFlag(InternalFlags.NeedsNameBoxValueVerification))
                {
                    this.SetFlag(InternalFlags.NeedsNameBoxValueVerification, false);

                    SpreadsheetSelection selection = this.ActiveSelection;
                    string targetAddress = null;

                    if (selection != null)
                    {
                        Infragistics.Documents.Excel.Workbook workbook = this.Workbook;
                        Infragistics.Documents.Excel.Worksheet worksheet = workbook.WindowOptions.SelectedWorksheet;

                        // Only a selection made of exactly one range can match a table or a name.
                        // A multi-range selection goes straight to the plain cell address.
                        if (selection.CellRanges.Count == 1)
                        {
                            Infragistics.Documents.Excel.WorksheetRegionAddress region = SpreadsheetUtilities.ToWorksheetRegionAddress(selection.CellRanges[0]);

                            if (worksheet != null && worksheet.Tables.Count > 0)
                            {
                                foreach (Infragistics.Documents.Excel.WorksheetTable table in worksheet.Tables)
                                {
                                    // The first table whose data area region is exactly the
                                    // selected region wins, and its name is shown instead of a
                                    // cell address.
                                    if (table.WholeTableAddress.Contains(region) && region == table.DataAreaRegion.Address)
                                    {
                                        targetAddress = table.Name;
                                        break;
                                    }
                                }
                            }

                            if (targetAddress == null && workbook.HasNamedReferences)
                            {
                                // Brings _sortedSimpleNamedReferences up to date before it is
                                // searched. Because the first match in that sorted order is taken,
                                // the order decides between names that share a region.
                                this.VerifySimpleReferencesList();

                                foreach (SimpleNamedReference simpleRef in _sortedSimpleNamedReferences)
                                {
                                    if (region == simpleRef.Region)
                                    {
                                        targetAddress = simpleRef.Reference.Name;
                                        break;
                                    }
                                }

                                // This pass is tried only when the selection is just the active
                                // cell. It matches a name defined on that single cell even when
                                // the first pass found no region equal to the selection.
                                if (targetAddress == null && selection.ActiveCellAsRange == selection.CellRanges[0])
                                {
                                    SpreadsheetCell ac = selection.ActiveCell;

                                    foreach (SimpleNamedReference simpleRef in _sortedSimpleNamedReferences)
                                    {
                                        Infragistics.Documents.Excel.WorksheetRegionAddress area = simpleRef.Region;

                                        // Only single-cell names match here. A name covering a
                                        // larger area that merely starts at the active cell is
                                        // skipped.
                                        if (area.IsSingleCell && area.FirstRowIndex == ac.Row && area.FirstColumnIndex == ac.Column)
                                        {
                                            targetAddress = simpleRef.Reference.Name;
                                            break;
                                        }
                                    }
                                }
                            }
                        }

                        if (targetAddress == null)
                        {
                            SpreadsheetCell upperLeftCell = selection.ActiveCellAsRange.UpperLeft;
                            Infragistics.Documents.Excel.CellReferenceMode cellReferenceMode = workbook.CellReferenceMode;
                            // Row and column are made absolute only in R1C1 mode. For example, the
                            // cell at row index 2 and column index 1 shows as B3 in A1 mode and as
                            // R3C2 in R1C1 mode.
                            bool absoluteReference = cellReferenceMode == Infragistics.Documents.Excel.CellReferenceMode.R1C1;

                            targetAddress = Infragistics.Documents.Excel.FormulaUtilities.CellAddress.GetCellReferenceString(
                                upperLeftCell.Row,
                                upperLeftCell.Column,
                                workbook.CurrentFormat,
                                absoluteReference,
                                absoluteReference,
                                -1,
                                -1,
                                false,
                                cellReferenceMode);
                        }
                    }

                    this.NameBoxValue = targetAddress;
                    // Marks the named reference list stale so it is rebuilt against the new name
                    // box value.
                    _namedReferenceList.Dirty();
                }

                // Whether a pending active cell value change is applied synchronously depends on
                // the view's UpdateEditorValueMode.
                this.ProcessPendingActiveCellValueChange(_viewResolved.UpdateEditorValueMode == SpreadsheetActiveCellUpdateMode.Synchronous);

                // While a mouse operation holds capture, the flag is left set, so the CanExecute
                // notification goes out on a later pass once capture ends.
                if (this.GetFlag(InternalFlags.NotifyCanExecuteChanged) && this.MouseOperationWithCapture == null)
                {
                    this.SetFlag(InternalFlags.NotifyCanExecuteChanged, false);
                    this.ViewResolved.NotifyCanExecuteChanged();
                }
            }
            finally
            {
                // Restores the guard even when a step above throws.
                this.SetFlag(InternalFlags.IsVerifyingState, wasVerifyingState);
            }

            // The steps from here run after the guard is restored, so code they trigger sees
            // IsVerifyingState at its earlier value.
            if (this.GetFlag(InternalFlags.VerifyIsRenamingWorksheet))
            {
                this.SetFlag(InternalFlags.VerifyIsRenamingWorksheet, false);
                // Recomputes IsRenamingWorksheet from whether a tab is currently being edited.
                this.IsRenamingWorksheet = this.TabInEdit != null;
            }

            if (this.GetFlag(InternalFlags.NeedsWorkbookDirtiedNotification))
            {
                this.SetFlag(InternalFlags.NeedsWorkbookDirtiedNotification, false);
                this.RaiseWorkbookDirtied();
            }

            if (this.GetFlag(InternalFlags.HasDeferredEvents))
            {
                // Deferred events are held back while the sheet manager's layout is dirty. The
                // flag stays set, so a later pass raises them once layout is clean.
                if (_sheetManager == null || !_sheetManager.IsLayoutDirty)
                {
                    this.SetFlag(InternalFlags.HasDeferredEvents, false);
                    this.RaiseDeferredEvents();
                }
            }

            // The view is told the pass finished even when deferred events were held back.
            _viewResolved.OnStateVerified();
        }

        #endregion //Private

        #region VisitHyperlink

        /// <summary>
        /// Raises HyperlinkExecuting first, and a handler can cancel or change the working
        /// directory. A hyperlink target is tried in this order: named reference, target region,
        /// target cell, invalid-location marker, then the address string. Internal targets become a
        /// SelectionSnapshot that is applied and marks the hyperlink visited. An address that is
        /// not resolved internally is launched externally, and failures are reported through
        /// OnUserPrompt.
        /// </summary>
        [System.Security.SecuritySafeCritical]
        private void VisitHyperlink(Infragistics.Documents.Excel.WorksheetHyperlink hyperlink)
        {
            SpreadsheetHyperlinkExecutingEventArgs e = new SpreadsheetHyperlinkExecutingEventArgs(hyperlink);

            string loadingPath = this.Workbook != null ? this.Workbook.LoadingPath : null;

            // For a workbook loaded from C:\Books\Sales.xlsx, the working directory becomes
            // C:\Books. An unsaved workbook leaves it unset.
            if (!string.IsNullOrEmpty(loadingPath))
                e.WorkingDirectory = Path.GetDirectoryName(loadingPath);

            this.OnHyperlinkExecuting(e);

            if (!e.Cancel)
            {
                SelectionSnapshot targetSelection = null;

                if (hyperlink.TargetNamedReference != null)
                {
                    // The named reference is resolved relative to the first cell, row 0 and column
                    // 0, of the hyperlink's own worksheet. A null result is reported as an invalid
                    // hyperlink reference.
                    Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.CellCalcReference cc = hyperlink.Worksheet.Rows[0].GetCellCalcReference(0);
                    Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.RefBase referenceBase = hyperlink.TargetNamedReference.GetReferenceHelper(true, cc);

                    if (referenceBase != null)
                        this.TryCreateSelectionSnapshot(referenceBase, out targetSelection, SpreadsheetCellSelectionMode.Normal);
                    else
                        this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidHyperlinkReference, exception: null, path: null, context: hyperlink, isContextFile: false));
                }
                else if (hyperlink.TargetRegion != null)
                {
                    Infragistics.Documents.Excel.WorksheetRegion region = hyperlink.TargetRegion;
                    // Only regions belonging to this workbook are selected. A region from another
                    // workbook produces the invalid-reference prompt instead.
                    SpreadsheetCellRange selectedRange = SpreadsheetUtilities.ToSheetCellRange(region.Address);

                    // Make sure the region is from this workbook
                    if (region.Worksheet.Workbook == this.Workbook)
                    {
                        // The whole region becomes the selection, with its upper-left cell as the
                        // active cell.
                        targetSelection = new SelectionSnapshot(region.Worksheet, new SpreadsheetCellRange[] { selectedRange }, selectedRange.UpperLeft, 0);
                    }
                    else
                        this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidHyperlinkReference, exception: null, path: null, context: hyperlink, isContextFile: false));
                }
                else if (hyperlink.TargetCell != null)
                {
                    Infragistics.Documents.Excel.WorksheetCell cell = hyperlink.TargetCell;

                    // A cell whose worksheet is missing or belongs to another workbook is reported
                    // the same way as an invalid region.
                    if (cell != null && cell.Worksheet != null && cell.Worksheet.Workbook == this.Workbook)
                    {
                        SpreadsheetCellRange selectedRange = new SpreadsheetCellRange(cell.RowIndex, cell.ColumnIndex);
                        targetSelection = new SelectionSnapshot(cell.Worksheet, new SpreadsheetCellRange[] { selectedRange }, selectedRange.UpperLeft, 0);
                    }
                    else
                    {
                        this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidHyperlinkReference, exception: null, path: null, context: hyperlink, isContextFile: false));
                    }
                }
                else if (hyperlink.IsInvalidTargetLocation)
                {
                    this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidHyperlinkReference, exception: null, path: null, context: hyperlink, isContextFile: false));
                }
                else
                {
                    string targetAddress = hyperlink.TargetAddress;

                    // A sealed hyperlink's address is first tried as a reference into this
                    // workbook. It is parsed in the workbook's reference mode relative to the
                    // active worksheet, and a named reference is then resolved from that sheet's
                    // first cell.
                    if (hyperlink.IsSealed && !string.IsNullOrEmpty(targetAddress))
                    {
                        Infragistics.Documents.Excel.Workbook workbook = this.Workbook;
                        Infragistics.Documents.Excel.Worksheet worksheet = this.ActiveWorksheet;

                        bool isNamedReference;
                        Infragistics.Documents.Excel.FormulaUtilities.CalcEngine.RefBase referenceBase = workbook.ParseReference(targetAddress, workbook.CellReferenceMode, worksheet, null, 0, out isNamedReference, true, false);

                        if (referenceBase != null)
                        {
                            if (isNamedReference)
                                referenceBase = this.GetReferenceFromNamedReference(referenceBase, worksheet.Rows[0], 0);

                            // A prompt is shown only when the address parsed to a reference but no
                            // selection could be built from it. An address that does not parse
                            // falls through to the external launch below.
                            if (referenceBase != null && !this.TryCreateSelectionSnapshot(referenceBase, out targetSelection, SpreadsheetCellSelectionMode.Normal))
                                this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.InvalidHyperlinkReference, exception: null, path: null, context: hyperlink, isContextFile: false));
                        }
                    }

                    // Reached for addresses that produced no internal selection, including
                    // unsealed hyperlinks. These go to the shell launch.
                    if (targetSelection == null)
                    {
                        bool visited = false;

                        if (!string.IsNullOrEmpty(targetAddress))
                        {
                            try
                            {
                                this.VisitHyperlinkAddress(targetAddress, e.WorkingDirectory);
                                visited = true;
                            }
                            catch (Exception exception)
                            {
                                // For launch failures the prompt's context is the address string,
                                // not the hyperlink object used by the invalid-reference prompts.
                                object context = targetAddress;
                                this.OnUserPrompt(new SpreadsheetUserPromptInfo(SpreadsheetUserPromptTrigger.HyperlinkException, exception: exception, path: null, context: context, isContextFile: false));
                            }

                            // The hyperlink is marked visited only when the launch call returned
                            // without throwing.
                            if (visited)
                                hyperlink.OnVisited();
                        }
                    }
                }

                if (targetSelection != null)
                {
                    // Applies the selection, which can switch worksheets, before marking the
                    // hyperlink visited.
                    this.SetSelectionImpl(targetSelection, true);
                    hyperlink.OnVisited();
                }
            }
        }

        [System.Security.SecurityCritical]
        private void VisitHyperlinkAddress(string address, string workingDirectory)
        {
            string arguments = string.Empty;
            int anchorIndex = address.IndexOf('#');

            if (anchorIndex > 0)
            {
                // Make sure it's a file address
                try
                {
                    Uri uri = new Uri(address, System.UriKind.RelativeOrAbsolute);

                    // A relative address is resolved against the working directory so that its
                    // scheme can be checked.
                    if (!uri.IsAbsoluteUri)
                        uri = new Uri(new Uri(workingDirectory), uri);

                    if (uri.IsAbsoluteUri && uri.IsFile)
                    {
                        // Extract a potential anchor to use as an argument
                        if (anchorIndex < address.Length - 1)
                            arguments = address.Substring(anchorIndex + 1);

                        // Remove the anchor from the address before launching
                        address = address.Substring(0, anchorIndex);
                    }
                }
                catch
                {
                }
            }

            // The launch uses the possibly trimmed address and a working directory that is empty
            // when none was given. Exceptions from Process.Start reach the caller, which turns
            // them into a HyperlinkException prompt.
            ProcessStartInfo si = new ProcessStartInfo(address);
            si.Arguments = arguments ?? string.Empty;
            si.WorkingDirectory = workingDirectory ?? string.Empty;
            Process.Start(si);
        }

        #endregion //VisitHyperlink

        #region Zoom

        /// <summary>
        /// Runs the sheet manager's zoom inside ExecuteActionWithUndo under the Zoom operation, so
        /// the change goes through the undo system. _sheetManager is used without a null check
        /// here.
        /// </summary>
        private void Zoom(SpreadsheetZoomOperation zoom)
        {
            this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Zoom, () =>
            {
                _sheetManager.Zoom(zoom);
            });
        }

        #endregion //Zoom

        #region Events

        #region ActionExecuted

        [WFWidgetEventManagerGroup("AfterEvents")]
        [WFWidgetMemberName("PerformedAction")]
        [TSWidgetMemberName("ActionExecuted")]
        [WidgetMemberName("CommandExecuted")]
        public event EventHandler<SpreadsheetCommandExecutedEventArgs> ActionExecuted;
        [WFWidgetMemberName("OnPerformedAction")]
        [TSWidgetMemberName("OnActionExecuted")]
        [WidgetMemberName("OnCommandExecuted")]
        protected internal virtual void OnActionExecuted(SpreadsheetCommandExecutedEventArgs e)
        {
            // The delegate is copied to a local before the null check, so a handler removed
            // between the check and the call cannot cause a call on null. Every On method below
            // follows this pattern.
            var ev = this.ActionExecuted;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActionExecuted

        #region ActionExecuting

        [WFWidgetEventManagerGroup("BeforeEvents")]
        [WFWidgetMemberName("PerformingAction")]
        [TSWidgetMemberName("ActionExecuting")]
        [WidgetMemberName("CommandExecuting")]
        public event EventHandler<SpreadsheetCommandExecutingEventArgs> ActionExecuting;
        /// <summary>
        /// Raises the "before" counterpart of ActionExecuted. Handlers receive the same args object
        /// the caller passes in and can inspect it afterwards.
        /// </summary>
        [WFWidgetMemberName("OnPerformingAction")]
        [TSWidgetMemberName("OnActionExecuting")]
        [WidgetMemberName("OnCommandExecuting")]
        protected internal virtual void OnActionExecuting(SpreadsheetCommandExecutingEventArgs e)
        {
            var ev = this.ActionExecuting;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActionExecuting

        #region ActiveCellChanged

        /// <summary>
        /// These internal Raise methods let other classes in the assembly trigger the protected
        /// virtual On methods, which derived controls can override to add behavior or suppress the
        /// event.
        /// </summary>
        internal void RaiseActiveCellChanged(SpreadsheetActiveCellChangedEventArgs args)
        {
            this.OnActiveCellChanged(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetActiveCellChangedEventArgs> ActiveCellChanged;
        protected virtual void OnActiveCellChanged(SpreadsheetActiveCellChangedEventArgs e)
        {
            var ev = this.ActiveCellChanged;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActiveCellChanged

        #region ActivePaneChanged

        /// <summary>
        /// Same Raise-to-On forwarding, for active pane changes.
        /// </summary>
        internal void RaiseActivePaneChanged(SpreadsheetActivePaneChangedEventArgs args)
        {
            this.OnActivePaneChanged(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetActivePaneChangedEventArgs> ActivePaneChanged;
        protected virtual void OnActivePaneChanged(SpreadsheetActivePaneChangedEventArgs e)
        {
            var ev = this.ActivePaneChanged;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActivePaneChanged

        #region ActiveTableChanged

        /// <summary>
        /// Same forwarding, for changes of the active table.
        /// </summary>
        internal void RaiseActiveTableChanged(SpreadsheetActiveTableChangedEventArgs args)
        {
            this.OnActiveTableChanged(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetActiveTableChangedEventArgs> ActiveTableChanged;
        protected virtual void OnActiveTableChanged(SpreadsheetActiveTableChangedEventArgs e)
        {
            var ev = this.ActiveTableChanged;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActiveTableChanged

        #region ActiveWorksheetChanged

        /// <summary>
        /// Same forwarding, for changes of the active worksheet.
        /// </summary>
        internal void RaiseActiveWorksheetChanged(SpreadsheetActiveWorksheetChangedEventArgs args)
        {
            this.OnActiveWorksheetChanged(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetActiveWorksheetChangedEventArgs> ActiveWorksheetChanged;
        protected virtual void OnActiveWorksheetChanged(SpreadsheetActiveWorksheetChangedEventArgs e)
        {
            var ev = this.ActiveWorksheetChanged;
            if (ev != null)
                ev(this, e);
        }

        #endregion //ActiveWorksheetChanged

        #region CellDropDownItemSelecting

        /// <summary>
        /// Internal-only event, so it can be subscribed to only from inside the assembly.
        /// </summary>
        internal event EventHandler<SpreadsheetCellDropDownItemSelectingEventArgs> CellDropDownItemSelecting;
        /// <summary>
        /// The args object is built only when at least one handler is attached.
        /// </summary>
        private void OnCellDropDownItemSelecting(SpreadsheetCell cell, string text)
        {
            var ev = this.CellDropDownItemSelecting;
            if (ev != null)
                ev(this, new SpreadsheetCellDropDownItemSelectingEventArgs(cell, text));
        }

        #endregion //CellDropDownItemSelecting

        #region EditModeExiting

        /// <summary>
        /// Forwards the exiting args unchanged, so the caller can read back anything handlers set
        /// on them.
        /// </summary>
        internal void RaiseEditModeExiting(SpreadsheetEditModeExitingEventArgs args)
        {
            this.OnEditModeExiting(args);
        }

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetEditModeExitingEventArgs> EditModeExiting;
        protected virtual void OnEditModeExiting(SpreadsheetEditModeExitingEventArgs e)
        {
            var ev = this.EditModeExiting;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditModeExiting

        #region EditModeExited

        /// <summary>
        /// Forwarding for the notification after edit mode ends.
        /// </summary>
        internal void RaiseEditModeExited(SpreadsheetEditModeExitedEventArgs args)
        {
            this.OnEditModeExited(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetEditModeExitedEventArgs> EditModeExited;
        protected virtual void OnEditModeExited(SpreadsheetEditModeExitedEventArgs e)
        {
            var ev = this.EditModeExited;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditModeExited

        #region EditModeEntering

        /// <summary>
        /// Forwarding for the notification before edit mode starts. Handlers see the caller's args
        /// object.
        /// </summary>
        internal void RaiseEditModeEntering(SpreadsheetEditModeEnteringEventArgs args)
        {
            this.OnEditModeEntering(args);
        }

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetEditModeEnteringEventArgs> EditModeEntering;
        protected virtual void OnEditModeEntering(SpreadsheetEditModeEnteringEventArgs e)
        {
            var ev = this.EditModeEntering;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditModeEntering

        #region EditModeEntered

        /// <summary>
        /// Forwarding for the notification after edit mode starts.
        /// </summary>
        internal void RaiseEditModeEntered(SpreadsheetEditModeEnteredEventArgs args)
        {
            this.OnEditModeEntered(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetEditModeEnteredEventArgs> EditModeEntered;
        protected virtual void OnEditModeEntered(SpreadsheetEditModeEnteredEventArgs e)
        {
            var ev = this.EditModeEntered;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditModeEntered

        #region EditModeValidationError

        /// <summary>
        /// Forwards validation error args. Handlers write their decision into that same object for
        /// the caller to read.
        /// </summary>
        internal void RaiseEditModeValidationError(SpreadsheetEditModeValidationErrorEventArgs args)
        {
            this.OnEditModeValidationError(args);
        }

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetEditModeValidationErrorEventArgs> EditModeValidationError;
        protected virtual void OnEditModeValidationError(SpreadsheetEditModeValidationErrorEventArgs e)
        {
            var ev = this.EditModeValidationError;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditModeValidationError

        #region EditRangePasswordNeeded

        /// <summary>
        /// Forwards password-needed args so a handler can respond through the same object.
        /// </summary>
        internal void RaiseEditRangePasswordNeeded(SpreadsheetEditRangePasswordNeededEventArgs args)
        {
            this.OnEditRangePasswordNeeded(args);
        }

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetEditRangePasswordNeededEventArgs> EditRangePasswordNeeded;
        protected virtual void OnEditRangePasswordNeeded(SpreadsheetEditRangePasswordNeededEventArgs e)
        {
            var ev = this.EditRangePasswordNeeded;
            if (ev != null)
                ev(this, e);
        }

        #endregion //EditRangePasswordNeeded

        #region HyperlinkExecuting

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetHyperlinkExecutingEventArgs> HyperlinkExecuting;
        /// <summary>
        /// VisitHyperlink reads Cancel and WorkingDirectory from these args after this call, so
        /// handlers can stop the visit or change where relative addresses resolve.
        /// </summary>
        protected virtual void OnHyperlinkExecuting(SpreadsheetHyperlinkExecutingEventArgs e)
        {
            var ev = this.HyperlinkExecuting;
            if (ev != null)
                ev(this, e);
        }

        #endregion //HyperlinkExecuting

        #region SelectionChanged

        /// <summary>
        /// Forwarding for selection changes.
        /// </summary>
        internal void RaiseSelectionChanged(SpreadsheetSelectionChangedEventArgs args)
        {
            this.OnSelectionChanged(args);
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetSelectionChangedEventArgs> SelectionChanged;
        protected virtual void OnSelectionChanged(SpreadsheetSelectionChangedEventArgs e)
        {
            var ev = this.SelectionChanged;
            if (ev != null)
                ev(this, e);
        }

        #endregion //SelectionChanged

        #region UserPromptDisplaying

        /// <summary>
        /// Wraps the prompt info in new event args on every call.
        /// </summary>
        internal void RaiseUserPromptDisplaying(SpreadsheetUserPromptInfo info)
        {
            this.OnUserPromptDisplaying(new SpreadsheetUserPromptDisplayingEventArgs(info));
        }

        [WFWidgetEventManagerGroup("BeforeEvents")]
        public event EventHandler<SpreadsheetUserPromptDisplayingEventArgs> UserPromptDisplaying;
        protected virtual void OnUserPromptDisplaying(SpreadsheetUserPromptDisplayingEventArgs e)
        {
            var ev = this.UserPromptDisplaying;
            if (ev != null)
                ev(this, e);
        }

        #endregion //UserPromptDisplaying

        #region WorkbookDirtied

        /// <summary>
        /// Each call creates fresh, empty args. VerifyStateImpl calls this when
        /// NeedsWorkbookDirtiedNotification is set.
        /// </summary>
        internal void RaiseWorkbookDirtied()
        {
            this.OnWorkbookDirtied(new SpreadsheetWorkbookDirtiedEventArgs());
        }

        [WFWidgetEventManagerGroup("AfterEvents")]
        public event EventHandler<SpreadsheetWorkbookDirtiedEventArgs> WorkbookDirtied;
        protected virtual void OnWorkbookDirtied(SpreadsheetWorkbookDirtiedEventArgs e)
        {
            var ev = this.WorkbookDirtied;
            if (ev != null)
                ev(this, e);
        }

        #endregion //WorkbookDirtied

        #endregion //Events

        #endregion //Methods

        #region Nested Classes

        #region WorkbookOwner Class

        /// <summary>
        /// Adapter the workbook calls back into. It turns change reports into undo units and
        /// transactions on the owner's cached undo manager, forwards cell and conditional-format
        /// changes to the sheet manager, and keeps a reference to the owning Spreadsheet for all of
        /// this.
        /// </summary>
        private class WorkbookOwner : Infragistics.Documents.Excel.IWorkbookOwner
        {
            #region Member Vars

            private Spreadsheet _owner;

            #endregion //Member Vars

            #region Constructor

            internal WorkbookOwner(Spreadsheet owner)
            {
                _owner = owner;
            }

            #endregion //Constructor

            #region IWorkbookOwner Members

            public bool IsUndoEnabled
            {
                // Read live from the owner's flag, so enabling or disabling undo takes effect on
                // the next change.
                get { return _owner.GetFlag(InternalFlags.IsUndoEnabled); }
            }

            /// <summary>
            /// Passes the row's worksheet and index along with the column. The change is dropped
            /// when no sheet manager exists.
            /// </summary>
            public void OnCellValueChange(Infragistics.Documents.Excel.WorksheetRow row, int columnIndex)
            {
                var sheetManager = _owner._sheetManager;
                if (sheetManager != null)
                    sheetManager.OnCellValueChanged(row.Worksheet, row.Index, columnIndex);
            }

            public void OnChange<TContext, TValue>(TContext context, bool createUndoUnitIfUndoable, TValue oldValue, TValue newValue, Infragistics.Documents.Excel.ChangeInfo<TContext, TValue> changeInfo)
                where TContext : Infragistics.Documents.Excel.IChangeInfoContext
            {
                // An undo unit holding the old value is recorded only when the caller asks for
                // one, the change is undoable and undo is enabled. The owner is notified of every
                // change either way.
                if (createUndoUnitIfUndoable && changeInfo.IsUndoable && _owner.GetFlag(InternalFlags.IsUndoEnabled))
                {
                    // create an undo unit for the change
                    WorkbookUndoUnit<TContext, TValue> undoUnit = new WorkbookUndoUnit<TContext, TValue>(context, oldValue, changeInfo);
                    _owner._cachedUndoManager.AddChange(undoUnit);
                }

                // notify the owner about a general workbook change
                _owner.OnWorkbookChange(context, changeInfo);
            }

            /// <summary>
            /// Forwarded only when the region is on the worksheet the sheet manager currently
            /// shows.
            /// </summary>
            public void OnConditionalFormatChange(Infragistics.Documents.Excel.WorksheetRegion region)
            {
                var sheetManager = _owner._sheetManager;
                if (sheetManager != null && sheetManager.Worksheet == region.Worksheet)
                    sheetManager.OnConditionalFormatChanged(region);
            }

            public void OnCustomViewApplied(Infragistics.Documents.Excel.CustomView view)
            {
                // Applying a custom view copies its formula bar setting onto the control.
                _owner.IsFormulaBarVisible = view.WindowOptions.ShowFormulaBar;
            }

            public object OnTransactionalChangeBegin(Infragistics.Documents.Excel.ExcelChangeAction changeType, string name)
            {
                // A transaction is opened only when undo is enabled and none is open. A nested
                // begin returns null, so its matching end or rollback does nothing and the
                // outermost caller alone commits or rolls back.
                if (_owner.GetFlag(InternalFlags.IsUndoEnabled) && _owner._cachedUndoManager.CurrentTransaction == null)
                {
                    // The transaction's description comes from the change type and name.
                    WorksheetUndoTransaction undoTransaction = new WorksheetUndoTransaction(Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetChangeDescription(_owner, changeType, name));
                    _owner._cachedUndoManager.StartTransaction(undoTransaction);
                    return undoTransaction;
                }

                return null;
            }

            public void OnTransactionalChangeEnd(object beginReturnValue)
            {
                // A null or non-transaction value, as returned when no transaction was started,
                // makes this a no-op.
                Infragistics.Undo.UndoTransaction undoTransaction = beginReturnValue as Infragistics.Undo.UndoTransaction;
                if (undoTransaction != null)
                    undoTransaction.Commit();
            }

            public void OnTransactionalChangeRollback(object beginReturnValue)
            {
                // Rolls back only a transaction this owner started. Other values are ignored.
                Infragistics.Undo.UndoTransaction undoTransaction = beginReturnValue as Infragistics.Undo.UndoTransaction;
                if (undoTransaction != null)
                    undoTransaction.Rollback();
            }

            /// <summary>
            /// Undo history tied to the sheet is cleared before it leaves the workbook, but only
            /// while undo is enabled.
            /// </summary>
            public void OnSheetRemoving(Infragistics.Documents.Excel.Sheet sheet)
            {
                // Clear the undo/redo history whenever the worksheet is about to be removed.
                if (_owner.GetFlag(InternalFlags.IsUndoEnabled))
                    _owner.ClearUndoHistory(sheet);
            }

            #endregion //IWorkbookOwner Members
        }

        #endregion //WorkbookOwner Class
        #region SelectionWorksheetCellFormat Class

        private partial class SelectionWorksheetCellFormat : RangeWorksheetCellFormatBase
        {
            /// <summary>
            /// Spreadsheet whose selection this format object represents, set once in the
            /// constructor.
            /// </summary>
            private Spreadsheet _spreadsheet;

            internal SelectionWorksheetCellFormat(Spreadsheet spreadsheet)
            {
                // Checks that the spreadsheet is not null before storing it.
                Infragistics.CoreUtilities.ValidateNotNull(spreadsheet);
                _spreadsheet = spreadsheet;
            }
        }

        #endregion //SelectionWorksheetCellFormat Class

        #endregion //Nested Classes
    }
}
