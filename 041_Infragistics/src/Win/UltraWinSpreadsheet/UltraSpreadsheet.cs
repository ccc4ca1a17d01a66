using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Collections;
using Infragistics.Win;
using Infragistics.Win.DataVisualization;
using Infragistics.Win.IGControls;
using Infragistics.Win.UltraWinSpreadsheet.Editors;
using Infragistics.Win.UltraWinSpreadsheet.Internal;
using Infragistics.Documents.Excel;
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    #region UltraSpreadsheet

    /// <summary>
    /// Class for embedding spreadsheet control data in Windows Forms
    /// </summary>
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraSpreadsheet")]
    [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_Description")]
    [ToolboxBitmap(typeof(Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet), "ToolboxBitmaps.CLR2.UltraSpreadsheet.png")]
    [Designer("Infragistics.Win.Design.Spreadsheet.UltraSpreadsheetDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(IDesigner))]
    public partial class UltraSpreadsheet : UltraControlBase, Infragistics.Portable.Runtime.IWidgetExternalObject, Infragistics.Win.DataVisualization.IUltraLicensedComponent, Infragistics.Win.Touch.IGestureConsumer, Infragistics.Controls.Grids.Core.ISpreadsheetView, ISupportInitialize, IImageListProvider, IIMEHostControl
    {
        #region Member Variables

        /// <summary>
        /// The event manager is created before the license check and the core setup, so it exists
        /// for any event raised during construction.
        /// </summary>
        private readonly UltraSpreadsheetEventManager _eventManager;
        internal readonly Infragistics.Controls.Grids.Core.Spreadsheet _implementation;
        private Infragistics.Win.DataVisualization.UltraLicense license = null;

        private EventHandler<SpreadsheetActiveCellChangedEventArgs> _activeCellChanged;
        private EventHandler<SpreadsheetActivePaneChangedEventArgs> _activePaneChanged;
        private EventHandler<SpreadsheetActiveTableChangedEventArgs> _activeTableChanged;
        private EventHandler<SpreadsheetActiveWorksheetChangedEventArgs> _activeWorksheetChanged;
        private EventHandler<SpreadsheetEditModeEnteredEventArgs> _editModeEntered;
        private EventHandler<SpreadsheetEditModeEnteringEventArgs> _editModeEntering;
        private EventHandler<SpreadsheetEditModeExitedEventArgs> _editModeExited;
        private EventHandler<SpreadsheetEditModeExitingEventArgs> _editModeExiting;
        private EventHandler<SpreadsheetEditModeValidationErrorEventArgs> _editModeValidationError;
        private EventHandler<SpreadsheetEditRangePasswordNeededEventArgs> _editRangePasswordNeeded;
        private EventHandler<SpreadsheetHyperlinkExecutingEventArgs> _hyperlinkExecuting;
        private EventHandler<SpreadsheetPerformedActionEventArgs> _performedAction;
        private EventHandler<SpreadsheetPerformingActionEventArgs> _performingAction;
        private EventHandler<SpreadsheetSelectionChangedEventArgs> _selectionChanged;
        private EventHandler<SpreadsheetUserPromptDisplayingEventArgs> _userPromptDisplaying;
        private EventHandler<SpreadsheetWorkbookDirtiedEventArgs> _workbookDirtied;


        #region Context Menu



        private UltraSpreadsheet.IGContextMenuBuilder menuBuilder;
        private ContextMenuManager columnContextMenuManager;
        private ContextMenuManager cellContextMenuManager;
        private ContextMenuManager rowContextMenuManager;
        private ContextMenuManager selectAllContextMenuManager;
        private ContextMenuManager tabContextMenuManager;
        private ContextMenuManager formulaTextBoxContextMenuManager;
        private ContextMenuManager inPlaceEditorContextMenuManager;
        private ContextMenuManager tableCellContextMenuManager;
        private UltraSpreadsheet.AutoFilterContextMenu autoFilterMenu;




        #endregion // Context Menu

        private Infragistics.Controls.Grids.Core.Dialogs.ISpreadsheetDialogServicesManager _dialogServicesManager;
        private Form currentlyDisplayedDialog;




        private CellDropDownManager cellDropDown;
        /// <summary>
        /// This is the default height used for the name box value list when its preferred size is
        /// checked.
        /// </summary>
        private const int NAMEBOX_VALUELIST_DEFAULT_HEIGHT = 178;

        private bool isInitializing = false;

        private SubObjectPropChangeEventHandler subObjectPropChangeHandler;
        internal Infragistics.Controls.Grids.Core.Spreadsheet Implementation
        {
            get { return _implementation; }
        }

        private ControlUIElementBase controlElement;
        private DefaultableBoolean gesturesEnabled = DefaultableBoolean.Default;
        private UltraSpreadsheetKeyActionMappings keyActionMappings;
        #region Editors
        private EditorWithText formulaTextBoxEditor;
        private FormulaTextBoxEditorOwner formulaTextBoxEditorOwner;
        /// <summary>
        /// A distinct object instance serves as the owner context token for the formula text box
        /// editor.
        /// </summary>
        internal object formulaTextBoxEditorOwnerContext = new object();
        private string formulaTextBoxValue;
        private EditorWithCombo nameBoxEditor;
        private NameBoxEditorOwner nameBoxEditorOwner;
        /// <summary>
        /// A separate object instance serves as the context token for the name box editor.
        /// </summary>
        internal object nameBoxEditorOwnerContext = new object();
        private FormattedLinkEditor cellEditor;
        private CellEditorOwner cellEditorOwner;
        /// <summary>
        /// A separate object instance serves as the context token for the cell editor.
        /// </summary>
        internal object cellEditorOwnerContext = new object();
        private EditorWithText tabItemEditor;
        private TabItemEditorOwner tabItemEditorOwner;
        private object cellValue;
        private FormulaTextBoxNativeWindow formulaTextBoxNativeWindow;
        private UltraSpreadsheet.FormulaBarTextBoxStateInfo lastFormulaBarTextBoxStateInfo;
        #endregion

        private AppearancesCollection appearances;
        private AppearanceHolder appearanceHolder;
        private Color imageTransparentColor = Constants.Default_ImageTransparentColor;
        private ImageList imageList;
        internal bool preventPropChangeNotification = false;
        /// <summary>
        /// This is a counter rather than a flag, so disabling designer change notifications can be
        /// nested.
        /// </summary>
        private int internalDesignerChangeNotificationsDisabled = 0;
        private UIElementBorderStyle borderStyle;
        private FormulaBar formulaBar;
        private SpreadsheetLook spreadsheetLook;
        private SubObjectBaseAdapterCollection<SpreadsheetPane, Infragistics.Controls.Grids.Core.SpreadsheetPane> _panesInternal;
        private KeyboardFocusedObject keyboardFocusedObject;
        private SpreadsheetScrollBarLook scrollbarLook;
        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="UltraSpreadsheet"/>
        /// </summary>
        public UltraSpreadsheet()
            : this(new Infragistics.Controls.Grids.Core.Spreadsheet())
        {

        }

        internal UltraSpreadsheet(Infragistics.Controls.Grids.Core.Spreadsheet impl)
        {
            this._eventManager = new UltraSpreadsheetEventManager();

            // Check the license (after form is created (in this case in constructor))
            try
            {
                // If license validation throws FileNotFoundException, construction still goes on
                // and the license field stays null. Any other exception from Validate is not
                // caught and stops construction.
                this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraSpreadsheet), this) as Infragistics.Win.DataVisualization.UltraLicense;
            }
            catch (System.IO.FileNotFoundException)
            {
            }
            this._implementation = impl;
            // The core object keeps a back reference to this control. The core objects use it to
            // map themselves back to their wrapper objects, which the ToExternalObject casts
            // elsewhere in this class depend on.
            impl.ExternalObject = this;

            INotifyPropertyChanged inpc = impl;
            if (inpc != null)
            {
                // This handler is attached before OnCreateImplementation runs, so property changes
                // the core raises during setup already reach the wrapper. A second handler,
                // Implementation_PropertyChanged, is added at the end of setup, so both run for
                // each change after that.
                inpc.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }

            // This must run after the implementation field is assigned, because
            // OnCreateImplementation reads _implementation.Panes and the
            // ActiveSelectionCellRangeFormat that Implementation returns.
            this.OnCreateImplementation();
        }
        #endregion //Constructor

        #region Properties

        #region Hidden Properties
        #region ActiveCell
        /// <summary>
        /// Gets or sets a value indicating the position of the spreadsheet, including the pane and worksheet, where the cell is active.
        /// </summary>
        /// <value>The spreadsheet position where the cell is active.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SpreadsheetCell ActiveCell
        {
            // The getter builds a new SpreadsheetCell on every call, so callers should compare
            // cells by value rather than keep a reference expecting it to update.
            get { return new SpreadsheetCell(this.Implementation.ActiveCell); }
            // Only the core part of the assigned value is stored, so any other state carried in
            // the wrapper is dropped.
            set { this.Implementation.ActiveCell = value.Implementation; }
        }


        /// <summary/>
        protected bool ShouldSerializeActiveCell()
        {
            // The cell is serialized only when it differs from the default SpreadsheetCell, which
            // is also the value ResetActiveCell assigns.
            return this.ActiveCell != default(SpreadsheetCell);
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetActiveCell()
        {
            this.ActiveCell = default(SpreadsheetCell);
        }
        #endregion // ActiveCell

        #region ActivePane
        /// <summary>
        /// Gets or sets a value indicating the pane whose worksheet contains the cell where the selection point resides.
        /// </summary>
        /// <value>The pane whose worksheet contains the cell where the selection point resides.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SpreadsheetPane ActivePane
        {
            // The core returns an object that is cast to the wrapper type, and the cast throws if
            // the external object is of a different type.
            get { return (SpreadsheetPane)this.Implementation.ActivePane.ToExternalObject(); }
        }
        #endregion // ActivePane

        #region ActiveSelection
        /// <summary>
        /// Gets or sets a value indicating cells where the selection point resides.
        /// </summary>
        /// <value>The cells where the selection point resides.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SpreadsheetSelection ActiveSelection
        {
            // Same cast pattern as ActivePane: a wrapper object of another type throws here.
            get { return (SpreadsheetSelection)this.Implementation.ActiveSelection.ToExternalObject(); }
        }
        #endregion // ActiveSelection

        #region ActiveSelectionCellRangeFormat
        /// <summary>
        /// Returns a <see cref="SpreadsheetCellRangeFormat"/> object. Represents the formatting of the current selection.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SpreadsheetCellRangeFormat ActiveSelectionCellRangeFormat
        {
            // This wrapper is also the object whose core PropertyChanged event is hooked during
            // setup.
            get { return (SpreadsheetCellRangeFormat)this.Implementation.ActiveSelectionCellRangeFormat.ToExternalObject(); }
        }
        #endregion // ActiveSelectionCellRangeFormat

        #region ActiveTable
        /// <summary>
        /// Returns the active table.
        /// </summary>
        /// <remarks>
        /// <p class="body">The active table cannot be set programmatically due to clobbering an end user's selection.</p>
        /// </remarks>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_ActiveTable")]
        public WorksheetTable ActiveTable
        {
            get { return this.Implementation.ActiveTable; }
        }
        #endregion // ActiveTable

        #region ActiveWorksheet

        /// <summary>
        /// Gets or sets the active worksheet.
        /// </summary>
        /// <value>Represents the active Worksheet</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Worksheet ActiveWorksheet
        {
            get { return this.Implementation.ActiveWorksheet; }
            set { this.Implementation.ActiveWorksheet = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeActiveWorksheet()
        {
            // A null worksheet counts as the default, so it is not serialized and Reset assigns
            // null.
            return this.ActiveWorksheet != null;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetActiveWorksheet()
        {
            this.ActiveWorksheet = null;
        }
        #endregion // ActiveWorksheet

        #region AllowAddWorksheet

        /// <summary>
        /// Gets or sets a value that indicates whether a new worksheet can be created within this workbook.
        /// </summary>
        /// <value>A value that indicates whether new worksheets can be added to this workbook.</value>
        /// <remarks>
        /// <p class="body">New worksheets can only be created when the active cell is <b>not</b> in edit mode.</p>
        /// <p class="body">When <b>AllowAddWorksheet</b> is set to <b>False</b>, the user will be unable to perform the following actions:</p>
        /// <ul class="body">
        /// <li>Executing the "Add Worksheet" builtin command (<see cref="SpreadsheetCommandId.AddWorksheet"/>), for instance through setting the <see cref="ISpreadsheetCommandExecutionService.CommandHandler"/>
        /// and intercepting this command.</li>
        /// </ul>
        /// </remarks>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_AllowAddWorksheet")]
        public bool AllowAddWorksheet
        {
            get { return this.Implementation.AllowAddWorksheet; }
            set { this.Implementation.AllowAddWorksheet = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeAllowAddWorksheet()
        {
            // The default is true. The value is serialized only when it is false, and Reset must
            // restore the same true default.
            return !this.AllowAddWorksheet;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAllowAddWorksheet()
        {
            this.AllowAddWorksheet = true;
        }
        #endregion // AllowAddWorksheet

        #region AllowDeleteWorksheet

        /// <summary>
        /// Gets or sets a value that indicates whether existing worksheets can be deleted from the workbook.
        /// </summary>
        /// <value>A value that indicates whether existing worksheets can be deleted from the workbook.</value>
        /// <remarks>
        /// <p class="body">Worksheets can only be deleted when the active cell is <b>not</b> in edit mode.</p>
        /// <p class="body">When <b>AllowDeleteWorksheet</b> is set to <b>False</b>, the user will be unable to perform the following actions:</p>
        /// <ul class="body">
        /// <li>Executing the "Delete Worksheet" builtin command (<see cref="SpreadsheetCommandId.DeleteWorksheet"/>), for instance through setting the <see cref="ISpreadsheetCommandExecutionService.CommandHandler"/>
        /// and intercepting this command.</li>
        /// </ul>
        /// </remarks>
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_AllowDeleteWorksheet")]
        public bool AllowDeleteWorksheet
        {
            get { return this.Implementation.AllowDeleteWorksheet; }
            set { this.Implementation.AllowDeleteWorksheet = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeAllowDeleteWorksheet()
        {
            // The default is true, serialized only when false. This pairs with
            // ResetAllowDeleteWorksheet.
            return !this.AllowDeleteWorksheet;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAllowDeleteWorksheet()
        {
            this.AllowDeleteWorksheet = true;
        }
        #endregion // AllowDeleteWorksheet

        #region AreGridlinesVisible
        /// <summary>
        /// Specifies whether cell gridlines should be visible or not in embedded mode.
        /// </summary>
        /// <value>
        /// A <b>Boolean</b> that specifies whether cell gridlines should be visible or not in embedded mode.
        /// </value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool AreGridlinesVisible
        {
            get { return this.Implementation.AreGridlinesVisible; }
            set { this.Implementation.AreGridlinesVisible = value; }
        }


        /// <summary/>
        protected bool ShouldSerializeAreGridlinesVisible()
        {
            // Gridlines default to visible, so only false is serialized.
            return !this.AreGridlinesVisible;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAreGridlinesVisible()
        {
            this.AreGridlinesVisible = true;
        }
        #endregion // AreGridlinesVisible

        #region AreHeadersVisible
        /// <summary>
        /// Specifies whether cell headers should be visible or not in embedded mode.
        /// </summary>
        /// <value>
        /// A <b>Boolean</b> that specifies whether cell headers should be visible or not in embedded mode.
        /// </value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool AreHeadersVisible
        {
            get { return this.Implementation.AreHeadersVisible; }
            set { this.Implementation.AreHeadersVisible = value; }
        }


        /// <summary/>
        protected bool ShouldSerializeAreHeadersVisible()
        {
            // Headers default to visible, so only false is serialized.
            return !this.AreHeadersVisible;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAreHeadersVisible()
        {
            this.AreHeadersVisible = true;
        }
        #endregion // AreHeadersVisible

        #region CellEditMode
        /// <summary>
        /// Returns a value indicating the current editing mode of the cells.
        /// </summary>
        /// <value>One of the values, which specify the editing mode of cells.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SpreadsheetCellEditMode CellEditMode
        {
            get { return (SpreadsheetCellEditMode)this.Implementation.CellEditMode; }
        }

        #endregion // CellEditMode

        #region ChartAdapter
        /// <summary>
        /// Gets or sets the SpreadsheetChartAdapterBase. Used to create charts from cell data
        /// </summary>
        /// <value>
        /// A <see cref="Infragistics.Controls.Grids.SpreadsheetChartAdapterBase">SpreadsheetChartAdapterBase</see> with a reference to the chart.
        /// </value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Infragistics.Controls.Grids.SpreadsheetChartAdapterBase ChartAdapter
        {
            get { return this.Implementation.ChartAdapter; }
            set { this.Implementation.ChartAdapter = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeChartAdapter()
        {
            // Only a non-null adapter is serialized, and Reset clears it back to null.
            return null != this.ChartAdapter;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetChartAdapter()
        {
            this.ChartAdapter = null;
        }
        #endregion // ChartAdapter

        #region EnterKeyNavigationDirection
        /// <summary>
        /// Returns or sets a value indicating one of the possible directions the selection may move in when pressing the Enter key.
        /// </summary>
        /// <value>A value indicating one of the possible directions the selection may move in when pressing the Enter key.</value>
        /// <remarks>
        /// <p class="body">The ShiftEnter key will navigate in the opposite direction. So if <b>EnterKeyNavigationDirection</b> is set to
        /// <b>Right</b> navigation will occur in the reverse direction when ShiftEnter is pressed.</p>
        /// </remarks>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_EnterKeyNavigationDirection")]
        public SpreadsheetEnterKeyNavigationDirection EnterKeyNavigationDirection
        {
            get { return (SpreadsheetEnterKeyNavigationDirection)this.Implementation.EnterKeyNavigationDirection; }
            set { this.Implementation.EnterKeyNavigationDirection = (Infragistics.Controls.Grids.Core.SpreadsheetEnterKeyNavigationDirection)value; }
        }

        /// <summary/>
        protected bool ShouldSerializeEnterKeyNavigationDirection()
        {
            // Down is the default direction, and this check must match the value
            // ResetEnterKeyNavigationDirection assigns.
            return SpreadsheetEnterKeyNavigationDirection.Down != this.EnterKeyNavigationDirection;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetEnterKeyNavigationDirection()
        {
            this.EnterKeyNavigationDirection = SpreadsheetEnterKeyNavigationDirection.Down;
        }
        #endregion // EnterKeyNavigationDirection

        #region EventManager
        /// <summary>
        /// Gets the event manager associated with this instance
        /// </summary>
        /// <value>The event manager associated with this instance</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public UltraSpreadsheetEventManager EventManager
        {
            get { return this._eventManager; }
        }
        #endregion // EventManager

        #region FixedDecimalPlaceCount

        /// <summary>
        /// Returns or sets an integer value indicating the number of digits that will appear after the decimal separator when <see cref="IsFixedDecimalEnabled"/> is <b>True</b>.
        /// </summary>
        /// <remarks>
        /// <p class="note"><b>Note:</b> Value will be coerced to range [0, 28].</p>
        /// </remarks>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_FixedDecimalPlaceCount")]
        public int FixedDecimalPlaceCount
        {
            get { return this.Implementation.FixedDecimalPlaceCount; }
            set { this.Implementation.FixedDecimalPlaceCount = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeFixedDecimalPlaceCount()
        {
            // The default is 2 places. The core keeps the value within 0 to 28, so an out-of-range
            // value that is set is compared here after it has been coerced.
            return !(this.FixedDecimalPlaceCount == 2);
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetFixedDecimalPlaceCount()
        {
            // This writes to the core directly rather than through the property. The result is the
            // same value, 2.
            Implementation.FixedDecimalPlaceCount = 2;
        }
        #endregion // FixedDecimalPlaceCount

        #region IsEnterKeyNavigationEnabled
        /// <summary>
        /// Gets or sets a <b>Boolean</b> value indicating whether the active cell moves when the enter key is pressed.
        /// </summary>
        /// <value>
        /// <b>True</b> if the active cell moves when the enter key is pressed; otherwise, <b>False</b>.
        /// </value>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_IsEnterKeyNavigationEnabled")]
        public bool IsEnterKeyNavigationEnabled
        {
            get { return this.Implementation.IsEnterKeyNavigationEnabled; }
            set { this.Implementation.IsEnterKeyNavigationEnabled = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeIsEnterKeyNavigationEnabled()
        {
            // Enter key navigation defaults to on, so only false is serialized.
            return !this.IsEnterKeyNavigationEnabled;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsEnterKeyNavigationEnabled()
        {
            this.IsEnterKeyNavigationEnabled = true;
        }
        #endregion // IsEnterKeyNavigationEnabled

        #region IsFixedDecimalEnabled
        /// <summary>
        /// Returns or sets a <b>Boolean</b> value indicating whether the decimal separator is automatically inserted in the spreadsheet.
        /// </summary>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_IsFixedDecimalEnabled")]
        public bool IsFixedDecimalEnabled
        {
            get { return this.Implementation.IsFixedDecimalEnabled; }
            set { this.Implementation.IsFixedDecimalEnabled = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeIsFixedDecimalEnabled()
        {
            // Fixed decimal defaults to off, so only true is serialized.
            return this.IsFixedDecimalEnabled;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsFixedDecimalEnabled()
        {
            this.IsFixedDecimalEnabled = false;
        }
        #endregion // IsFixedDecimalEnabled

        #region IsInEditMode

        /// <summary>
        /// Gets a <see cref="Boolean"/> value indicating whether the <see cref="ActiveCell"/> is in <b>Edit</b> mode.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsInEditMode
        {
            get { return this.Implementation.IsInEditMode; }
        }

        #endregion // IsInEditMode

        #region IsInEndMode
        /// <summary>
        /// Returns or sets a <b>Boolean</b> value indicating whether navigation using the keyboard is in End mode.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsInEndMode
        {
            get { return this.Implementation.IsInEndMode; }
            set { this.Implementation.IsInEndMode = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeIsInEndMode()
        {
            // End mode defaults to off, so only true is serialized.
            return this.IsInEndMode;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsInEndMode()
        {
            this.IsInEndMode = false;
        }
        #endregion // IsInEndMode

        #region IsRenamingWorksheet

        /// <summary>
        /// Gets a <see cref="Boolean"/> value indicating whether the worksheet is in the process of being renamed.
        /// </summary>
        /// <value>A boolean value indicating whether the worksheet is in the process of being renamed.</value>
        /// <remarks>
        /// <p class="body">This property is an indication of whether the user has double clicked or changed the selection such that
        /// the editor has been displayed on the appropriate tab but hasn't yet entered edit mode.</p>
        /// <p class="body">Once the spreadsheet is in edit mode <b>IsRenamingWorksheet</b> will indicate false.</p>
        /// </remarks>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsRenamingWorksheet
        {
            get { return this.Implementation.IsRenamingWorksheet; }
        }

        #endregion // IsRenamingWorksheet

        #region IsUndoEnabled

        /// <summary>
        /// Returns or sets a <b>Boolean</b> value indicating undo and redo are enabled.
        /// </summary>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_IsUndoEnabled")]
        public bool IsUndoEnabled
        {
            get { return this.Implementation.IsUndoEnabled; }
            set { this.Implementation.IsUndoEnabled = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeIsUndoEnabled()
        {
            // Undo defaults to on, so only false is serialized.
            return !this.IsUndoEnabled;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIsUndoEnabled()
        {
            this.IsUndoEnabled = true;
        }
        #endregion // IsUndoEnabled

        #region Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        /// <summary>
        /// This explicit interface member exposes the core object, which is the reverse of the
        /// ExternalObject link set in the constructor.
        /// </summary>
        object Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }
        #endregion // Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject

        #region SelectedWorksheets
        /// <summary>
        /// Gets or sets the collection of worksheets that are currently selected in the spreadsheet.
        /// </summary>
        /// <value>A collection of <see cref="Worksheet"/> objects of the selected worksheets of the <see cref="Workbook"/>.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Worksheet[] SelectedWorksheets
        {
            get { return this.Implementation.SelectedWorksheets; }
            set { this.Implementation.SelectedWorksheets = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeSelectedWorksheets()
        {
            // A null array is the default. An empty non-null array is still serialized.
            return this.SelectedWorksheets != null;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSelectedWorksheets()
        {
            this.SelectedWorksheets = null;
        }
        #endregion // SelectedWorksheets

        #region SelectionMode
        /// <summary>
        /// Returns or sets a value indicating whether the selection of worksheet cells is restricted in any special way.
        /// </summary>
        /// <value>A <see cref="SpreadsheetCellSelectionMode"/> indicating whether the selection of cells is restricted in any special way.</value>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_UltraSpreadsheet_P_SelectionMode")]
        public SpreadsheetCellSelectionMode SelectionMode
        {
            get { return (SpreadsheetCellSelectionMode)this.Implementation.SelectionMode; }
            set { this.Implementation.SelectionMode = (Infragistics.Controls.Grids.Core.SpreadsheetCellSelectionMode)value; }
        }

        /// <summary/>
        protected bool ShouldSerializeSelectionMode()
        {
            // Normal is the default mode, and Reset assigns the same value.
            return SpreadsheetCellSelectionMode.Normal != this.SelectionMode;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSelectionMode()
        {
            this.SelectionMode = SpreadsheetCellSelectionMode.Normal;
        }
        #endregion // SelectionMode

        #region ValidationInputMessagePosition

        /// <summary>
        /// Gets or sets the position where data validation input messages are displayed.
        /// </summary>
        /// <value>
        /// A <see cref="PointF">PointF</see> indicating the position where data validation input messages are displayed.
        /// If it is <b>null</b> the input message will be displayed below the cell.
        /// </value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public PointF? ValidationInputMessagePosition
        {
            get { return this.Implementation.ValidationInputMessagePosition; }
            set { this.Implementation.ValidationInputMessagePosition = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeValidationInputMessagePosition()
        {
            // Null is the default and places the input message below the cell. Any explicit point
            // is serialized.
            return this.ValidationInputMessagePosition != null;
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValidationInputMessagePosition()
        {
            this.ValidationInputMessagePosition = null;
        }
        #endregion // ValidationInputMessagePosition

        #region ZoomLevel
        /// <summary>
        /// Gets or sets a value between 10-400 indicating the zoom level used to draw the worksheet contents.
        /// </summary>
        /// <value>The zoom level to use while drawing the embedded worksheet.</value>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int ZoomLevel
        {
            get { return this.Implementation.ZoomLevel; }
            set { this.Implementation.ZoomLevel = value; }
        }

        /// <summary/>
        protected bool ShouldSerializeZoomLevel()
        {
            // 100 is the default zoom. The documented range is 10 to 400.
            return !(this.ZoomLevel == 100);
        }

        /// <summary/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetZoomLevel()
        {
            this.ZoomLevel = 100;
        }
        #endregion // ZoomLevel

        #endregion // Hidden Properties
        #endregion Properties

        #region Methods

        #region Public Methods

        #region ExportVisualData

        /// <summary>
        /// Returns a platform-specific object that can be used, for instance, to replay the canvas visual data on a different device.
        /// This replays all objects, regardless of painting optimizations.
        /// Note: The method is supported only on RenderingMode.Canvas. Otherwise it returns null.
        /// </summary>
        /// <returns>Platform specific object.</returns>
        public object ExportVisualData()
        {
            // This returns null when the core is not using canvas rendering, so callers must
            // handle a null result.
            return this.Implementation.ExportVisualData();
        }
        #endregion // ExportVisualData

        #region HitTest

        /// <summary>
        /// Performs hit test on the specified coordinates.
        /// </summary>
        /// <param name="point">Test point coordinates.</param>
        /// <returns>The <see cref="SpreadsheetHitTestResult"/> object.</returns>
        public SpreadsheetHitTestResult HitTest(PointF point)
        {
            // The core hit-test result is converted to its wrapper. The point is passed through
            // without any conversion of its coordinates.
            return (SpreadsheetHitTestResult)this.Implementation.HitTest(point).ToExternalObject();
        }
        #endregion // HitTest
        #endregion Public Methods

        #region Private Methods

        private void OnCreateImplementation()
        {
            // initialize the collections
            //

            this._panesInternal = new SubObjectBaseAdapterCollection<SpreadsheetPane, Infragistics.Controls.Grids.Core.SpreadsheetPane>(
                this._implementation.Panes,
                (p) => (SpreadsheetPane)((Infragistics.Portable.Runtime.IWidgetInternalObject)p).ExternalObject,
                (p) => p.Implementation,
                (i) => this.NotifyPropChange(PropertyIds.Panes, i));
            // Any change to the collection as a whole (add, remove or reset) reports Panes without
            // an index.
            _panesInternal.CollectionChanged += (o, e) => this.NotifyPropChange(PropertyIds.Panes);








            // The format is read through the public property, which wraps the core format object.
            // The handler is attached to that core object's PropertyChanged event.
            this.ActiveSelectionCellRangeFormat.Implementation.PropertyChanged += (o, e) =>
                {
                    // A null or empty property name is taken to mean that every property may have
                    // changed, so the whole format is reported as changed and no single
                    // sub-property is named.
                    if (string.IsNullOrEmpty(e.PropertyName))
                    {
                        this.NotifyPropChange(PropertyIds.ActiveSelectionCellRangeFormat);
                        return;
                    }

                    // Only a Font change is forwarded with detail, as a nested change of the
                    // format. Any other named property raises no notification from here.
                    switch (e.PropertyName)
                    {
                        case "Font":
                            this.NotifyPropChange(PropertyIds.ActiveSelectionCellRangeFormat, new PropChangeInfo(this.ActiveSelectionCellRangeFormat, PropertyIds.Font, null));
                            break;
                    }
                };


            // This allows a transparent BackColor to be assigned to the control.
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);


            // The core is given this control as its view before the name box hooks run, so any
            // callbacks those hooks trigger reach this control.
            this.Implementation.View = this;
            // The core's resource provider and name box width are taken from the look and formula
            // bar settings, so the core starts with the same values the control exposes.
            this.Implementation.ResourceProvider = this.SpreadsheetLook.ResourceProvider;
            this.Implementation.NameBoxWidth = this.FormulaBar.NameBoxWidth;

            // True attaches the name box item notifications, and the value list size is checked
            // right after. That way the initial name box items are measured before the core starts
            // raising changes.
            this.HookNameBoxItemsNotifications(true);
            this.VerifyNameBoxValueListPreferredSize();

            // The handler is attached last, so it only sees changes made after setup is complete.
            this.Implementation.PropertyChanged += this.Implementation_PropertyChanged;

        }

        protected internal override void OnGestureCompleted(Infragistics.Win.Touch.GestureCompletedEventArgs e)
        {
            // The event is raised through the event manager id, and the base handler is passed as
            // a callback so that base gesture processing still runs.
            this.RaiseEvent(UltraSpreadsheetEventIds.GestureCompleted, e, base.OnGestureCompleted);
        }
        protected internal override void OnGestureQueryStatus(Infragistics.Win.Touch.GestureQueryStatusEventArgs e)
        {
            // Same pattern for the query-status gesture event, with the base handler passed in.
            this.RaiseEvent(UltraSpreadsheetEventIds.GestureQueryStatus, e, base.OnGestureQueryStatus);
        }
        protected internal override void OnGestureStarting(Infragistics.Win.Touch.GestureStartingEventArgs e)
        {
            // Same pattern for the gesture-starting event, with the base handler passed in.
            this.RaiseEvent(UltraSpreadsheetEventIds.GestureStarting, e, base.OnGestureStarting);
        }
        #endregion // Private Methods



        #endregion
    }
    #endregion // UltraSpreadsheet
}
