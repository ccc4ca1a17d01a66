/*
 * Keeps the display state of one worksheet tab and raises a change notification whenever a value
 * actually changes. VerifyState copies the name, tab color, visibility and protection from the
 * worksheet. Index, selection, active, editing and width are pushed in by the owner through
 * internal setters. When a change to Index, IsSelected, IsActive or ReverseZIndex reaches
 * OnSubObjectPropertyChanged with this object as sender, ZIndex is recomputed. OnMouseDown turns a
 * click on the tab, with its modifier keys, into tab-selection changes on the worksheet and its
 * workbook.
 */
using System;
using System.Drawing;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetTabInfo : PropertyChangeNotifierExtended
    {
        #region Members

        private string _name;
        /// <summary>
        /// The single worksheet this tab describes; it is fixed at construction and checked for
        /// null there.
        /// </summary>
        private readonly Worksheet  _worksheet;
        private WorkbookColorInfo   _colorInfo;
        private WorksheetVisibility _visibility;
        private bool                _isProtected;
        private bool                _isSelected;
        private bool                _isActive;
        private int                 _index;
        private double              _actualWidth;
        /// <summary>
        /// Held weakly so this object does not keep its visual element alive.
        /// </summary>
        private WeakReference       _element;
        private Rect                _lastArrangeRect;
        private Color               _color;
        private bool                _isEditing;
        private bool                _reverseZIndex;
        private int                 _zIndex;

        #endregion //Members

        #region Constructors

        /// <summary>
        /// _color is set to ColorsInternal.Empty before VerifyState because the ColorInfo setter
        /// only assigns Color when the color info changes. When the worksheet's tab color info is
        /// null, that setter sees no change, so Color keeps this starting value.
        /// </summary>
        internal SpreadsheetTabInfo(Worksheet worksheet)
        {
            CoreUtilities.ValidateNotNull(worksheet, "worksheet");

            this._worksheet     = worksheet;
            this._color         = ColorsInternal.Empty;
            this._lastArrangeRect = new Rect();

            VerifyState();
        }

        #endregion //Constructors

        #region Base class overrides

        internal override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            // Only notifications sent by this object itself are handled. The ZIndex notification
            // that InitializeZIndex raises is not among the names below, so it does not trigger
            // another recompute.
            if (sender == (object)this)
            {
                if (property == "IsActive" ||
                    property == "IsSelected" ||
                    property == "ReverseZIndex" ||
                    property == "Index")
                {
                    this.InitializeZIndex();
                }
            }

            base.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        #endregion //Base class overrides

        #region Properties

        internal double ActualWidth
        {
            get { return this._actualWidth; }
            set
            {
                if (this._actualWidth != value)
                {
                    this._actualWidth = value;
                    this.OnPropertyChanged("ActualWidth");
                }
            }
        }

        public Color Color
        {
            get { return this._color; }
            // Set only by the ColorInfo setter, which resolves the color against the worksheet's
            // workbook.
            private set
            {
                if (this._color != value)
                {
                    this._color = value;
                    this.OnPropertyChanged("Color");
                }
            }
        }

        internal WorkbookColorInfo ColorInfo
        {
            get { return this._colorInfo; }
            private set
            {
                if (this._colorInfo != value)
                {
                    this._colorInfo = value;
                    // Color is resolved and set before the ColorInfo notification, so a ColorInfo
                    // listener already sees the matching Color. Assigning the same color info
                    // again does not resolve it a second time.
                    this.Color = this._colorInfo == null ? ColorsInternal.Empty : this._colorInfo.GetResolvedColor(this._worksheet.Workbook);
                    this.OnPropertyChanged("ColorInfo");
                }
            }
        }

        internal object Element
        {
            // The element may already have been collected, in which case the weak reference has no
            // target to return.
            get { return CoreUtilities.GetWeakReferenceTargetSafe(this._element); }
            // Assigning null drops the weak reference rather than wrapping a null target.
            set { this._element = value == null ? null : new WeakReference(value); }
        }

        public int Index
        {
            get { return this._index; }
            internal set
            {
                if (this._index != value)
                {
                    this._index = value;
                    this.OnPropertyChanged("Index");
                }
            }
        }

        public bool IsActive
        {
            get { return _isActive; }
            internal set
            {
                if (_isActive != value)
                {
                    _isActive = value;
                    this.OnPropertyChanged("IsActive");
                }
            }
        }

        public bool IsEditing
        {
            get { return this._isEditing; }
            internal set
            {
                if (this._isEditing != value)
                {
                    this._isEditing = value;
                    this.OnPropertyChanged("IsEditing");
                }
            }
        }

        public bool IsProtected
        {
            get { return this._isProtected; }
            internal set
            {
                if (this._isProtected != value)
                {
                    this._isProtected = value;
                    this.OnPropertyChanged("IsProtected");
                }
            }
        }

        public bool IsSelected
        {
            get { return this._isSelected; }
            internal set
            {
                if (this._isSelected != value)
                {
                    this._isSelected = value;
                    this.OnPropertyChanged("IsSelected");
                }
            }
        }

        internal Rect LastArrangeRect
        {
            get { return this._lastArrangeRect; }
        }

        public string Name
        {
            get { return this._name; }
            private set
            {
                // String inequality compares contents, so setting the same name text again raises
                // no notification.
                if (this._name != value)
                {
                    this._name = value;
                    this.OnPropertyChanged("Name");
                }
            }
        }

        /// <summary>
        /// When true, InitializeZIndex negates the index, so a tab with a higher Index gets a lower
        /// z-order.
        /// </summary>
        internal bool ReverseZIndex
        {
            get { return _reverseZIndex; }
            set
            {
                if (this._reverseZIndex != value)
                {
                    this._reverseZIndex = value;
                    OnPropertyChanged("ReverseZIndex");
                }
            }
        }

        public WorksheetVisibility Visibility
        {
            get { return this._visibility; }
            private set
            {
                if (this._visibility != value)
                {
                    this._visibility = value;
                    this.OnPropertyChanged("Visibility");
                }
            }
        }

        internal Worksheet Worksheet
        {
            get { return this._worksheet; }
        }

        internal int ZIndex
        {
            get { return this._zIndex; }
            private set
            {
                if (this._zIndex != value)
                {
                    this._zIndex = value;
                    this.OnPropertyChanged("ZIndex");
                }
            }
        }

        #endregion //Properties

        #region Methods

        #region Private

        /// <summary>
        /// For example, Index 3 gives 3, selected gives 10003, and selected plus active gives
        /// 60003; with ReverseZIndex a selected tab at Index 3 gets 9997. While Index stays below
        /// 5000, every active tab sits above every inactive one, and within the same active state a
        /// selected tab sits above an unselected one.
        /// </summary>
        private void InitializeZIndex()
        {
            var baseZIndex = this.Index;
            if (this._reverseZIndex)
                baseZIndex *= -1;

            if (this.IsSelected)
                baseZIndex += 10000;

            if (this.IsActive)
                baseZIndex += 50000;

            this.ZIndex = baseZIndex;
        }

        #endregion //Private

        #region Internal

        internal void OnArranged(Rect r)
        {
            // The components are copied into the stored rect rather than replacing it.
            this._lastArrangeRect.X = r.X;
            this._lastArrangeRect.Y = r.Y;
            this._lastArrangeRect.Width = r.Width;
            this._lastArrangeRect.Height = r.Height;
        }

        internal void OnMouseDown(bool isCtrlKeyDown, bool isShiftKeyDown, bool isLeftButton)
        {
            Workbook workbook = this._worksheet.Workbook;
            // A worksheet that has no workbook ignores the click.
            if (workbook == null)
                return;

            // Ctrl toggles selection. A selected tab that is not the workbook's selected worksheet
            // is deselected, and anything else, including the selected worksheet itself, is marked
            // selected. The test uses the cached IsSelected, so it reflects the last value pushed
            // into this object.
            if (isCtrlKeyDown)
            {
                if (workbook.WindowOptions.SelectedWorksheet != this._worksheet && this.IsSelected)
                    this._worksheet.IsTabSelected = false;
                else
                    this._worksheet.IsTabSelected = true;
            }
            else if (isShiftKeyDown)
            {
                // Shift selects the inclusive span between the workbook's selected worksheet and
                // this tab. For example, with the selected worksheet at 1, a shift-click on 4
                // selects visible sheets 1 to 4 and deselects all the others; with no selected
                // worksheet the span is just this tab.
                int tabIndex = this._worksheet.Index;
                int selectedTabIndex = workbook.WindowOptions.SelectedWorksheet == null ? tabIndex : workbook.WindowOptions.SelectedWorksheet.Index;

                int firstTabIndex = Math.Min(tabIndex, selectedTabIndex);
                // Takes the larger of the two indexes as the far end of the span.
                int lastTabIndex = firstTabIndex == tabIndex ? selectedTabIndex : tabIndex;

                for (int i = 0; i < workbook.Worksheets.Count; i++)
                {
                    Worksheet tabWorksheet = workbook.Worksheets[i];
                    // Hidden sheets inside the span stay unselected, and sheets outside it are
                    // actively cleared rather than left as they were.
                    tabWorksheet.IsTabSelected = tabWorksheet.DisplayOptions.Visibility == WorksheetVisibility.Visible && i >= firstTabIndex && i <= lastTabIndex;
                }
            }
            else
            {
                // A non-left click on a tab that is already tab-selected calls SetSelectedSheet
                // with false; every other plain click goes to the branch below.
                if (isLeftButton == false && this._worksheet.IsTabSelected)
                {
                    workbook.WindowOptions.SetSelectedSheet(this._worksheet, false);
                }
                else
                {
                    // True only when this sheet is not yet the workbook's selected worksheet and
                    // SpreadsheetUtilities.AreAllVisibleSheetsSelected returns true; the result is
                    // passed straight to SetSelectedSheet.
                    bool doSelectOtherSheets = 
                        workbook.WindowOptions.SelectedWorksheet != this._worksheet && 
                        SpreadsheetUtilities.AreAllVisibleSheetsSelected(this._worksheet.Workbook);

                    workbook.WindowOptions.SetSelectedSheet(this._worksheet, doSelectOtherSheets);
                }
            }
        }

        /// <summary>
        /// Re-reads the four worksheet-backed values. Each setter raises a notification only on
        /// change, so repeated calls notify just what differs. Selection, active state and index
        /// are not touched here.
        /// </summary>
        internal void VerifyState()
        {
            this.Name       = this._worksheet.Name;
            this.ColorInfo  = this._worksheet.DisplayOptions.TabColorInfo;
            this.Visibility = this._worksheet.DisplayOptions.Visibility;
            this.IsProtected = this._worksheet.IsProtected;
        }


        #endregion //Internal

        #endregion //Methods
    }

}
