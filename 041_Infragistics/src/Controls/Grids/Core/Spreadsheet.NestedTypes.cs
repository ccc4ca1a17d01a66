/*
 * Helpers for the owning Spreadsheet, grouped by role. InternalFlags packs boolean state bits into
 * one integer. One group of types keeps a reference to the control and calls back into it: a
 * disposable scope pairs one suspend with one resume of synchronization; a selection-bound format
 * object turns property writes into undoable transactions; the name box list is refilled from the
 * workbook's named references and tables; and an edit-text parser runs SpreadsheetEditHelper with
 * the control's fixed-decimal settings. NullView hands out the null cell and tab edit managers and
 * the null render cache, so that set plugs in together as one inert view.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Infragistics.Portable.Runtime;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using System.Drawing;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Portable; 
using Infragistics.Controls.Grids;
using Infragistics.Documents.Excel.Charts;
using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Core
{
    internal partial class Spreadsheet : PropertyChangeNotifierExtended, IWidgetInternalObject
    {    
        #region Nested Types

        #region InternalFlags enum

        /// <summary>
        /// [Flags] marks these as combinable bits, so each member must stay a distinct single bit.
        /// Two flags OR-ed together must not collide with a third.
        /// </summary>
        [Flags]
        private enum InternalFlags
        {
            NotifyCanExecuteChanged                 = 0x00000001,
            IsInitialized                           = 0x00000002,
            IsUndoEnabled                           = 0x00000004,
            IsVerifyingState                        = 0x00000008,
            NeedsCanUndoRedoVerification            = 0x00000010,
            CanUndo                                 = 0x00000020,
            CanRedo                                 = 0x00000040,
            HasPendingChangeNotification            = 0x00000080,
            ActiveTabChanged                        = 0x00000100,
            SelectedTabsChanged                     = 0x00000200,
            NeedsFormatChangeNotification           = 0x00000400,
            NeedsWorkbookDirtiedNotification        = 0x00000800,
            NeedsNameBoxValueVerification           = 0x00001000,
            NeedsFormulaBarValueVerification        = 0x00002000,
            VerifyIsRenamingWorksheet               = 0x00004000,
            IsInitializingZoomLevel                 = 0x00008000,
            NeedsZoomLevelInitialization            = 0x00010000,
            IsInitializingShowHeaders               = 0x00020000,
            NeedsShowHeadersInitialization          = 0x00040000,
            IsInitializingShowGridlines             = 0x00080000,
            NeedsShowGridlinesInitialization        = 0x00100000,
            IsInitializing                          = 0x00200000,
            IsInEditMode                            = 0x00800000,
            ActiveCellValue                         = 0x01000000,
            IsInitializingCellEditor                = 0x02000000,
            NeedsInputMsgPosInitialization          = 0x04000000,
            HasDeferredEvents                       = 0x08000000,
        }

        #endregion // InternalFlags enum

        #region SynchronizationSuspender class

        /// <summary>
        /// The constructor calls SuspendSynchronization right away, so wrap the object in a using
        /// block to get the matching resume when the block ends.
        /// </summary>
        internal class SynchronizationSuspender : IDisposable
        {
            private Spreadsheet _ctrl;

            internal SynchronizationSuspender(Spreadsheet ctrl)
            {
                _ctrl = ctrl;
                ctrl.SuspendSynchronization();
            }
            public void Dispose()
            {
                // The control is read into a local and the field is cleared before resuming. A
                // repeated or re-entrant Dispose then finds null and returns, so each suspend gets
                // exactly one ResumeSynchronization.
                var ctrl = _ctrl;
                if (ctrl != null)
                {
                    _ctrl = null;
                    ctrl.ResumeSynchronization(true);
                }
            }
        }

        #endregion // SynchronizationSuspender class

        #region SelectionWorksheetCellFormat class

        private partial class SelectionWorksheetCellFormat : RangeWorksheetCellFormatBase
        {
            /// <summary>
            /// Only the active cell is read, not the whole selection, and the result is a read-only
            /// wrapper over that cell's format element. The method returns null when there is no
            /// active selection or no sheet manager.
            /// </summary>
            protected override IWorksheetCellFormat GetResolvedFormat()
            {
                var selection = _spreadsheet.ActiveSelection;
                if (selection != null)
                {
                    var cell = selection.ActiveCell;
                    var sheet = _spreadsheet._sheetManager;
                    if (sheet != null)
                    {
                        // The row is fetched with GetIfCreated and passed on as returned. The
                        // column is cast to short because GetCellFormatElementReadOnly takes a
                        // short column index.
                        var row = sheet.Worksheet.Rows.GetIfCreated(cell.Row);
                        return new ReadOnlyResolvedWorksheetCellFormatData(sheet.Worksheet.GetCellFormatElementReadOnly(row, (short)cell.Column));
                    }
                }
                return null;
            }

            /// <summary>
            /// Applies to all ranges in the active pane's selection, not only the active cell. All
            /// of them are changed inside one ExecuteActionWithUndo call tagged Borders, so one
            /// undo step reverts every range. Without a sheet manager or active pane nothing
            /// happens and no transaction is recorded.
            /// </summary>
            public override void SetBorders(SpreadsheetCellRangeBorders borders, 
                WorkbookColorInfo borderColor, CellBorderLineStyle borderStyle)
            {
                var sheet = _spreadsheet._sheetManager;
                if (sheet == null || sheet.ActivePane == null)
                    return;

                var selection = sheet.ActivePane.Selection;

                _spreadsheet.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Borders, () =>
                {
                    sheet.SetBorders(selection.CellRanges, borders, borderColor, borderStyle);
                });
            }

            /// <summary>
            /// Chooses the undo operation type from the property being written. It then hands
            /// value, setter and property to the control's SetCellFormatting, which performs the
            /// actual write.
            /// </summary>
            protected override void SetField<T>(
                Action<WorksheetCellFormatProxy, T> setter, T value, CellFormatValue property)
            {
                // Mask of every font-related CellFormatValue bit; the default case below tests
                // combined values against it.
                const CellFormatValue fontValues =
                    CellFormatValue.FontBold |
                    CellFormatValue.FontColorInfo |
                    CellFormatValue.FontHeight |
                    CellFormatValue.FontItalic |
                    CellFormatValue.FontName |
                    CellFormatValue.FontStrikeout |
                    CellFormatValue.FontSuperscriptSubscriptStyle |
                    CellFormatValue.FontUnderlineStyle;

                // FormatCells is the fallback for anything not matched below, such as alignment or
                // fill changes.
                var op = SpreadsheetTransactionOperation.FormatCells;
                switch (property)
                {
                    // Bold, italic and strikethrough each get their own operation. Name, height,
                    // super/subscript, underline and color share Font, and WrapText gets WrapText.
                    case CellFormatValue.FontBold: op = SpreadsheetTransactionOperation.Bold; break;
                    case CellFormatValue.FontItalic: op = SpreadsheetTransactionOperation.Italic; break;
                    case CellFormatValue.FontStrikeout: op = SpreadsheetTransactionOperation.Strikethrough; break;
                    case CellFormatValue.FontName: op = SpreadsheetTransactionOperation.Font; break;
                    case CellFormatValue.FontHeight: op = SpreadsheetTransactionOperation.Font; break;
                    case CellFormatValue.FontSuperscriptSubscriptStyle: op = SpreadsheetTransactionOperation.Font; break;
                    case CellFormatValue.FontUnderlineStyle: op = SpreadsheetTransactionOperation.Font; break;
                    case CellFormatValue.FontColorInfo: op = SpreadsheetTransactionOperation.Font; break;
                    case CellFormatValue.WrapText: op = SpreadsheetTransactionOperation.WrapText; break;
                    default:
                        // A combined value matches no single case. If it is non-zero and has no
                        // bits outside the font mask, it is still labelled Font. For example,
                        // FontBold | FontItalic gives Font, while FontBold | WrapText leaves a
                        // non-font bit after masking and stays FormatCells. The != 0 test is
                        // needed because an empty value would pass the mask test, since 0 &
                        // anything is 0.
                        if (property != 0 && (property & ~fontValues) == 0)
                            op = SpreadsheetTransactionOperation.Font;
                        break;
                }

                _spreadsheet.SetCellFormatting<T>(value, setter, op, property);
            }

            /// <summary>
            /// Delegates to the owning control, so the format always works against whichever
            /// workbook the control currently holds.
            /// </summary>
            internal override Workbook Workbook
            {
                get 
                {
                    return _spreadsheet.Workbook; 
                } 
            }
        }

        #endregion // SelectionWorksheetCellFormat class

        #region SimpleNamedReference class

        /// <summary>
        /// Pairs a named reference with a region address. Ordering compares only the names, using
        /// current-culture case-insensitive rules, so two entries with the same name but different
        /// regions compare as equal. CompareTo reads Reference.Name on both sides, so it requires a
        /// non-null Reference; a default-initialized value has a null Reference.
        /// </summary>
        private struct SimpleNamedReference : IComparable<SimpleNamedReference>
        {
            internal readonly NamedReference Reference;
            internal readonly WorksheetRegionAddress Region;

            internal SimpleNamedReference(NamedReference reference, WorksheetRegionAddress region)
            {
                this.Reference = reference;
                this.Region = region;
            }

            public int CompareTo(SimpleNamedReference other)
            {
                return string.Compare(this.Reference.Name, other.Reference.Name, StringComparison.CurrentCultureIgnoreCase);
            }
        }

        #endregion // SimpleNamedReference class

        #region NameBoxList class

        /// <summary>
        /// Items of the name box list. Dirty forwards to the base DirtyCollection, and VerifyList
        /// is the override that rebuilds the contents.
        /// </summary>
        private class NameBoxList : LazyReadOnlyNotifyCollection<string>
        {
            private Spreadsheet _owner;

            internal NameBoxList(Spreadsheet owner)
            {
                _owner = owner;
            }

            protected override void VerifyList(IList<string> list)
            {
                // The list is rebuilt from empty on every verification, so stale names from a
                // previous workbook or active sheet never survive. With no workbook it stays
                // empty.
                list.Clear();
                var wb = _owner.Workbook;
                if (wb != null)
                {
                    var ws = _owner.ActiveWorksheet;

                    foreach (var reference in wb.NamedReferences)
                    {
                        // Only names scoped to the whole workbook or to the active worksheet
                        // qualify; names scoped to other sheets are left out. Of those, hidden
                        // names and names whose GetReferenceHelper(false) returns null are
                        // skipped.
                        if (reference.Scope == wb || reference.Scope == ws)
                        {
                            if (!reference.Hidden && reference.GetReferenceHelper(false) != null)
                                list.Add(reference.Name);
                        }
                    }


                    // Tables from every worksheet are added, whatever sheet is active, with no
                    // hidden check. Nothing removes duplicates, so a table and a defined name with
                    // the same text both appear.
                    foreach(var sheet in wb.Worksheets)
                    {
                        foreach(var table in sheet.Tables)
                        {
                            list.Add(table.Name);
                        }
                    }

                    // Sorting is skipped for zero or one entry. With two or more, the list is
                    // sorted with the same case-insensitive current-culture rule as
                    // SimpleNamedReference, so "data" sorts before "Total".
                    if (list.Count > 1)
                    {
                        // If the list is already a List<string> it is sorted in place. Otherwise a
                        // sorted copy is made and written back item by item, which keeps the
                        // caller's list instance.
                        var l = list as List<string> ?? new List<string>(list);
                        l.Sort(StringComparer.CurrentCultureIgnoreCase);
                        if (l != list)
                        {
                            list.Clear(); // Call .Clear() instead of assigning a new instance.
                            foreach (var item in l)
                                list.Add(item);
                        }
                    }
                }
            }

            internal void Dirty()
            {
                this.DirtyCollection();
            }
        }

        #endregion // NameBoxList class

        #region CustomEditValue class

        /// <summary>
        /// The parser is itself the editor-value and edit-info object passed to
        /// SpreadsheetEditHelper.GetNewValue. Text comes from the latest ParseValue call, the cell
        /// format from the constructor, and the workbook and fixed-decimal settings live from the
        /// control. Because _unformattedText is shared state, one instance should not parse two
        /// strings at the same time.
        /// </summary>
        private class CustomEditValueParser : ISpreadsheetEditorValue, ISpreadsheetEditInfo
        {
            /// <summary>
            /// Created on the first ParseValue call and reused by later calls on this instance.
            /// </summary>
            private ParseEditValueCache _cache;
            private readonly Spreadsheet _spreadsheet;
            private readonly WorksheetCellFormatData _format;
            private string _unformattedText;

            internal CustomEditValueParser(Spreadsheet spreadsheet, WorksheetCellFormatData cellFormat)
            {
                _spreadsheet = spreadsheet;
                _format = cellFormat;
            }

            public object ParseValue(string value)
            {
                if (_cache == null)
                    _cache = new ParseEditValueCache(this);

                // Stored before calling the helper, because this object is what gets passed in,
                // and it exposes the text only through ISpreadsheetEditorValue.UnformattedText.
                _unformattedText = value;
                int formatStringIndex;
                var obj = SpreadsheetEditHelper.GetNewValue(_cache, this, false, true, out formatStringIndex);
                // A result that is this parser itself yields null. So does a null or string result
                // with format index -1. For example, a string result with index -1 gives null,
                // while a double result with index -1, or any result with index 2, gives a
                // CustomEditValue holding the original text.
                if (obj != this)
                {
                    if (formatStringIndex != -1 || (obj != null && !(obj is string)))
                    {
                        return new CustomEditValue()
                            {
                                Text = value,
                                Value = obj,
                                FormatStringIndex = formatStringIndex,
                            };
                    }
                }

                return null;
            }

            #region ISpreadsheetEditorValue Members

            string ISpreadsheetEditorValue.UnformattedText
            {
                get { return _unformattedText; }
            }

            WorksheetCellFormatData ISpreadsheetEditorValue.EditCellFormat
            {
                get { return _format; }
            }

            /// <summary>
            /// No formatted document is offered; parsing works from UnformattedText only.
            /// </summary>
            IGFormattedTextDocument ISpreadsheetEditorValue.CreateDocument()
            {
                return null;
            }

            #endregion // ISpreadsheetEditorValue Members

            #region ISpreadsheetEditInfo Members

            Workbook ISpreadsheetEditInfo.Workbook
            {
                get { return _spreadsheet.Workbook; }
            }

            bool ISpreadsheetEditInfo.IsFixedDecimalEnabled
            {
                get { return _spreadsheet.IsFixedDecimalEnabled; }
            }

            int ISpreadsheetEditInfo.FixedDecimalPlaceCount
            {
                get { return _spreadsheet.FixedDecimalPlaceCount; }
            }

            #endregion // ISpreadsheetEditInfo Members
        }

        /// <summary>
        /// Result of CustomEditValueParser.ParseValue. Given that method's condition,
        /// FormatStringIndex is -1 only when Value is a non-null, non-string object.
        /// </summary>
        private class CustomEditValue
        {
            public string Text;
            public object Value;
            public int FormatStringIndex;
        }

        #endregion // CustomEditValue class

        #region NullView class

        /// <summary>
        /// An ISpreadsheetView whose members do nothing or return fixed values. Queries about open
        /// menus, focus and edit state report false, and geometry reports Rect.Empty. Dialogs and
        /// menus are no-ops, while clipboard checks and UsesLogicalPixels report true.
        /// </summary>
        private class NullView : ISpreadsheetView
        {
            private Spreadsheet _control;
            internal NullView(Spreadsheet spreadsheet)
            {
                _control = spreadsheet;
            }

            bool ISpreadsheetView.UsesLogicalPixels
            {
                get { return true; }
            }

            /// <summary>
            /// Gives the same SpreadsheetUtilities.NullBool answer for every command, whatever the
            /// parameter or source element.
            /// </summary>
            public bool? BeforeExecuteCommand(SpreadsheetCommandType command, object commandParameter, object sourceElement)
            {
                return SpreadsheetUtilities.NullBool;
            }

            /// <summary>
            /// A new NullRenderCache is created per call, and each one allocates its own Workbook.
            /// </summary>
            public SpreadsheetRenderCache CreateRenderCache()
            {
                return new NullRenderCache();
            }

            public bool IsCellDropDownOpen
            {
                get { return false; }
            }

            public bool IsInNameBox
            {
                get { return false; }
            }

            public bool IsScrollLockToggled
            {
                get { return false; }
            }

            /// <summary>
            /// The only mode this view reports is Asynchronous, for every cell and every call.
            /// </summary>
            public SpreadsheetActiveCellUpdateMode UpdateEditorValueMode
            {
                get { return SpreadsheetActiveCellUpdateMode.Asynchronous; }
            }

            public void AddCellTextLocations(Dictionary<SpreadsheetCell, Rect> cellTextLocations, SpreadsheetPane pane)
            {
            }

            public void CloseMenu()
            {
            }

            /// <summary>
            /// Callers receive null here and from SpreadsheetDialogServicesManager, so code using
            /// this view must handle a missing layout manager and dialog services.
            /// </summary>
            public SpreadsheetAreaLayoutManager GetLayoutManager()
            {
                return null;
            }
            
            public void OnSheetManagerChanged(SpreadsheetPaneManager oldValue, SpreadsheetPaneManager newValue)
            {
            }

            public void RemeasureRootPanel()
            {
            }

            public void OnNameBoxValueChanged()
            {
            }

            public void OnNameBoxWidthChanged()
            {
            }

            public void VerifyLayout()
            {
            }

            bool ISpreadsheetView.HasKeyboardFocusWithin
            {
                get { return false; }
            }

            public bool Focus()
            {
                return false;
            }

            void ISpreadsheetView.OnHasPendingChangeNotification()
            {
            }

            void ISpreadsheetView.OnDataObjectPasting(WorkbookDataObjectPastingEventArgs args)
            {
            }

            void ISpreadsheetView.NotifyCanExecuteChanged()
            {
            }

            void ISpreadsheetView.OnStateVerified()
            {
            }

            /// <summary>
            /// Both clipboard checks return true, so this view never excludes a format or blocks a
            /// copy or drag-drop.
            /// </summary>
            bool ISpreadsheetView.ShouldIncludeClipboardFormat(System.Windows.Forms.IDataObject dataObject, string dataFormat)
            {
                return true;
            }

            bool ISpreadsheetView.ShouldCopyToClipboard(System.Windows.Forms.IDataObject dataObject, bool isDragDrop)
            {
                return true;
            }

            /// <summary>
            /// Returns false without calling onSelected, so the selection callback never runs with
            /// this view.
            /// </summary>
            public bool ShowCellDropDown(SpreadsheetPane pane, Rect cellRect, List<string> dropdownItems, int initialSelectedIndex, Action<int> onSelected)
            {
                return false;
            }

            public void ShowSelectAllContextMenu(object context, PointF relativePoint)
            {
            }

            public void ShowContextMenu(SpreadsheetPane pane, SpreadsheetSelectionContextMenuArea area, PointF relativePoint)
            {
            }

            public void ShowContextMenu(SpreadsheetScrollRegion scrollRegion, PointF relativePoint)
            {
            }

            public void ShowContextMenu(SpreadsheetTabInfo tab, PointF relativePoint)
            {
            }

            public bool ShowFilterMenu(SpreadsheetPane pane, SpreadsheetDropDownButton btn)
            {
                return false;
            }

            /// <summary>
            /// Edit managers come from the null variants below, so a control using this view cannot
            /// enter cell or tab edit mode.
            /// </summary>
            public SpreadsheetCellEditManager CreateCellEditManager()
            {
                return new NullCellEditManager(_control);
            }

            public SpreadsheetTabEditManager CreateTabEditManager()
            {
                return new NullTabEditManager(_control);
            }

            /// <summary>
            /// Answers as if defaultResult had been chosen, so prompts resolve without any UI.
            /// </summary>
            public DialogResult ShowMessageBox(string message, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, DialogResult defaultResult)
            {
                return defaultResult;
            }

            void ISpreadsheetView.ShowFilterDialog(FilterDialogViewModel filterDialogViewModel)
            {
            }

            void ISpreadsheetView.ShowTopOrBottomDialog(TopOrBottomDialogViewModel topOrBottomDialogViewModel)
            {
            }

            /// <summary>
            /// The onClosed callback is not invoked here or in ShowFormatCellsDialog, so nothing
            /// waiting on it will run.
            /// </summary>
            void ISpreadsheetView.ShowCustomSortDialog(Controls.Grids.Dialogs.SortDialogViewModel sortDialogViewModel, Action onClosed)
            {
            }

            void ISpreadsheetView.ShowFormatCellsDialog(FormatCellsDialogViewModel formatCellsDialogViewModel, Action<SpreadsheetDialogResult> onClosed)
            {
            }

            ISpreadsheetDialogServicesManager ISpreadsheetView.SpreadsheetDialogServicesManager
            {
                get { return null; }
            }

            Rect ISpreadsheetView.GetRect(SpreadsheetScrollRegion scrollRegion)
            {
                return Rect.Empty;
            }

            Rect ISpreadsheetView.GetPaneRect(SpreadsheetPane pane)
            {
                return Rect.Empty;
            }

            Rect ISpreadsheetView.GetTabItemAreaRect()
            {
                return Rect.Empty;
            }

            void ISpreadsheetView.InitializeEditFont(EditModeWorkbookFontInfo fontInfo, bool selectionStartOnly)
            {
            }

            object ISpreadsheetView.CreateChartTitleElement(ChartTextAreaBase textArea, object oldElement)
            {
                return null;
            }
        }

        #endregion // NullView class

        #region Null classes

        /// <summary>
        /// A cell edit manager that cannot edit. IsCapableOfEditMode and CanEnterEditMode are
        /// false, undo, redo and commands are refused, the preferred width is 0, and the edit font
        /// and current value are null.
        /// </summary>
        private class NullCellEditManager : SpreadsheetCellEditManager
        {
            internal NullCellEditManager(Spreadsheet spreadsheet)
                : base(spreadsheet)
            {
            }

            internal override bool CanRedo
            {
                get { return false; }
            }

            internal override bool CanUndo
            {
                get { return false; }
            }

            protected override bool IsCapableOfEditMode
            {
                get { return false; }
            }

            protected override void OnEnteredEditMode(string initialText, bool disableArrowKeyNavigation, bool skipShiftFocus, bool preserveStateForIme)
            {
            }

            protected override void OnBringEditCellIntoView()
            {
            }

            protected override bool CanEnterEditMode(SpreadsheetPane pane)
            {
                return false;
            }

            protected override double CalculatePreferredEditorWidth()
            {
                return 0;
            }

            protected override EditModeWorkbookFont CreateEditFont()
            {
                return null;
            }

            internal override bool CanExecuteCommand(SpreadsheetCommandType command)
            {
                return false;
            }

            protected override void OnExitedEditMode()
            {
            }

            protected override ISpreadsheetEditorValue GetCurrentValueOverride()
            {
                return null;
            }

            /// <summary>
            /// Returns false for every command whatever canRaiseCommandEvents is set to, matching
            /// CanExecuteCommand.
            /// </summary>
            internal override bool ExecuteCommand(SpreadsheetCommandType command, bool canRaiseCommandEvents = true)
            {
                return false;
            }

            internal override void InitializeNotInEditCellValue()
            {
            }

            internal override void OnCellEditModeChanged()
            {
            }

            internal override void PositionCaret(PointF relativePt, bool captureMouse)
            {
            }

            internal override void UpdateFormulaText()
            {
            }
        }

        /// <summary>
        /// A tab edit manager that reports editing as unsupported and refuses every tab.
        /// ShouldSkipExitEditPrompts is its only member returning true, and the current edit text
        /// is null.
        /// </summary>
        private class NullTabEditManager : SpreadsheetTabEditManager
        {
            internal NullTabEditManager(Spreadsheet ss)
                : base(ss)
            {
            }

            internal override bool IsEditingSupported
            {
                get { return false; }
            }

            protected override bool CanEditTab(SpreadsheetTabInfo tab)
            {
                return false;
            }

            protected override string GetCurrentEditText()
            {
                return null;
            }

            protected override void OnEnteredEditMode(SpreadsheetTabInfo tab, string initialText, int maxLength)
            {
            }

            protected override void OnExitedEditMode(SpreadsheetTabInfo tab, bool skipChangeFocus)
            {
            }

            protected override bool ShouldSkipExitEditPrompts(SpreadsheetTabInfo tab)
            {
                return true;
            }

            protected override void SelectAllText()
            {
            }
        }

        /// <summary>
        /// Text whose measured width and height are both 0, returned by every CreateSpreadsheetText
        /// overload of NullRenderCache.
        /// </summary>
        private class NullSpreadsheetText : SpreadsheetText
        {
            public override double Height
            {
                get { return 0; }
            }

            public override double Width
            {
                get { return 0; }
            }
        }

        /// <summary>
        /// Calls the base constructor with false. Every header and text measurement, and the
        /// underline height, is 0, and no resource is reported as transparent.
        /// </summary>
        private class NullRenderCache : SpreadsheetRenderCache
        {
            private Workbook _workbook;
            internal NullRenderCache()
                : base(false)
            {
                // Each cache owns a fresh empty Workbook. It is exposed through Workbook and used
                // to build the text metrics provider.
                _workbook = new Workbook();
            }


            public override double CalculateHeaderTextWidth(SpreadsheetScrollRegion scrollRegion, string text)
            {
                return 0;
            }

            protected override double CalculateHeaderTextHeight(IWorkbookFont font, double zoomLevel, string text)
            {
                return 0;
            }

            protected override double CalculateHeaderTextWidth(IWorkbookFont font, double zoomLevel, string text)
            {
                return 0;
            }

            protected override void ClearOverride()
            {
            }

            public override bool IsTransparentResource(SpreadsheetResourceId id)
            {
                return false;
            }

            /// <summary>
            /// Unlike the zero-size measurements above, metrics come from the private workbook's
            /// default provider, and scaleFactor is ignored.
            /// </summary>
            public override TextMetricsProviderBase CreateDisplayTextMetricsProvider(double scaleFactor)
            {
                return Workbook.CreateDefaultTextMetricsProvider(_workbook);
            }

            public override SpreadsheetText CreateSpreadsheetText(FormattedString fs, WorksheetCellFormatData format, double availableWidth, IGTextAlignment textAlignment, bool wrapText, bool isVisitedHyperlink, double zoomFactor, Color foreground)
            {
                return new NullSpreadsheetText();
            }

            public override SpreadsheetText CreateSpreadsheetText(string text, WorksheetCellFormatData format, double availableWidth, IGTextAlignment textAlignment, bool wrapText, bool isVisitedHyperlink, double zoomFactor, Color foreground)
            {
                return new NullSpreadsheetText();
            }

            public override SpreadsheetText CreateSpreadsheetText(IGFormattedTextDocument text, WorksheetCellFormatData format, double availableWidth, IGTextAlignment textAlignment, bool wrapText, bool isVisitedHyperlink, double zoomFactor, Color foreground)
            {
                return new NullSpreadsheetText();
            }

            public override double GetUnderlineHeight(WorksheetCellFormatData format, double dpiY)
            {
                return 0;
            }

            public override Workbook Workbook
            {
                get { return _workbook; }
            }
        }

        #endregion // Null classes

        #endregion // Nested Types
    }
}
