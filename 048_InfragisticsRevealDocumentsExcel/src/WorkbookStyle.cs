using System;
using System.Globalization;

using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Represents a named style in @<see cref="Workbook.Styles"/>.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// The applicable properties of the style should be set via the @<see cref="StyleFormat"/> property.
    /// </para>
    /// </remarks>
    /// <seealso cref="WorkbookStyleCollection"/>
    /// <seealso cref="Workbook.Styles"/>
    public abstract class WorkbookStyle
    {
        #region Member Variables
        /// <summary>
        /// This class raises a single change notification. NextID sizes the change-info array, so
        /// any new ID has to come before it.
        /// </summary>
        private const int CellFormatValueChangedID = 0;
        private const int NextID = CellFormatValueChangedID + 1;

        private static readonly ChangeInfo[] _ChangeInfos = CreateChangeInfos();

        private bool _isHidden;
        /// <summary>
        /// Counts attached child formats. The base ShouldSaveIn2003/2007 save the style only while
        /// this is above zero.
        /// </summary>
        private int _referenceCount;
        private WorksheetCellFormatData _styleFormat;
        private Workbook _workbook;

        internal const int MaxNameLength = 255;

        #endregion //Member Variables

        #region Constructor
        internal WorkbookStyle(Workbook workbook, IWorksheetCellFormat styleFormat)
        {
            _workbook = workbook;

            // The format may arrive as raw data, as a proxy that exposes its element, or as any
            // other implementation. Any other implementation has its settings copied onto the
            // collection's DefaultElement.
            WorksheetCellFormatData format = styleFormat as WorksheetCellFormatData;
            if (format == null)
            {
                WorksheetCellFormatProxy formatProxy = styleFormat as WorksheetCellFormatProxy;
                if (formatProxy != null)
                {
                    format = formatProxy.Element;
                }
                else
                {
                    format = workbook.CellFormats.DefaultElement;
                    format.SetFormatting(styleFormat);
                }
            }

            // A format that is already referenced, or that belongs to another workbook, is cloned.
            // This way the style holds a format that no cell and no other workbook shares.
            if (format.ReferenceCount != 0 || _workbook != format.Workbook)
            {
                format = format.CloneInternal(workbook, false);
            }

            _styleFormat = format;

            // Always initialize the Type on this - it's only set when it is created and won't change even if the style format is reapplied.
            _styleFormat.Type = WorksheetCellFormatType.StyleFormat;
            // Edits made through StyleFormat are reported back here, so rows and listeners can
            // react.
            _styleFormat.ValueChangeCallback = this.OnCellFormatValueChanged;
        }
        #endregion // Constructor

        #region Properties
        #region StyleFormat

        /// <summary>
        /// Gets the style option set which contains all of the properties that apply when this style is used to format a cell.
        /// </summary>
        public IWorksheetCellFormat StyleFormat { get { return this.StyleFormatInternal; } }
        #endregion //StyleFormat
        #region IsAutomatic
        internal virtual bool IsAutomatic { get { return false; } }
        #endregion // IsAutomatic

        #region IsBuiltIn
        /// <summary>
        /// Specifies if the style is a built-in style. Built-in styles are automatically recognized by Microsoft Excel.
        /// </summary>
        public abstract bool IsBuiltIn { get; }
        #endregion //IsBuiltIn

        #region IsHidden
        /// <summary>
        /// Gets or sets the value that indicates whether the style is hidden.
        /// </summary>
        internal bool IsHidden { get { return _isHidden; } set { _isHidden = value; } }
        #endregion //IsHidden

        #region Name

        /// <summary>
        /// Gets or sets the name of the style.
        /// </summary>
        public abstract string Name { get; set; }
        #endregion //Name
        #region ShouldSaveIn2003
        internal virtual bool ShouldSaveIn2003 { get { return _referenceCount > 0; } }
        #endregion // ShouldSaveIn2003

        #region ShouldSaveIn2007
        internal virtual bool ShouldSaveIn2007 { get { return _referenceCount > 0; } }
        #endregion // ShouldSaveIn2007

        #region Category
        internal abstract StyleCategory Category { get; }
        #endregion // Category

        #region IsNormalStyle
        internal abstract bool IsNormalStyle { get; } 
        #endregion // IsNormalStyle
        #region StyleFormatInternal
        internal WorksheetCellFormatData StyleFormatInternal { get { return _styleFormat; } }
        #endregion // StyleFormatInternal

        #region Workbook
        internal Workbook Workbook { get { return _workbook; } } 
        #endregion // Workbook

        #endregion //Properties

        #region Methods
        #region CreateChangeInfo
        private static ChangeInfo CreateChangeInfo<TValue>(string name
            , Func<StyleChangeContext, TValue> getter
            , Action<StyleChangeContext, TValue> setter
            , Action<StyleChangeContext, TValue> setterCore = null
            , bool isUndoable = false
            , bool isTransactional = false
            , WorksheetPermissions permissionsRequired = WorksheetPermissions.None
            )
        {
            return new ChangeInfo<StyleChangeContext, TValue>(name, ExcelChangeAction.WorkbookStyleCellFormat, getter, setter, setterCore
                , isUndoable, permissionsRequired, isTransactional);
        }
        #endregion // CreateChangeInfo

        #region CreateChangeInfos
        private static ChangeInfo[] CreateChangeInfos()
        {
            ChangeInfo[] changeInfos = new ChangeInfo[NextID];

            // The getter returns the source style. There is no setter because this entry only
            // reports a change.
            ChangeInfo.PopulateArray(changeInfos, CellFormatValueChangedID, CreateChangeInfo<WorkbookStyle>("CellFormatValueChanged", d=>d.Source as WorkbookStyle, null));

            return changeInfos;
        }
        #endregion // CreateChangeInfos

        #region OnAddedToCollection
        /// <summary>
        /// Paired with OnRemovedFromCollection, which releases this same reference.
        /// </summary>
        internal void OnAddedToCollection()
        {
            // Move the format so it will be owned by the style. Even if there are no other
            // references to it, it should not have been destroyed when the style was destroyed.
            _styleFormat.IncrementReferenceCount();
        }
        #endregion // OnAddedToCollection

        #region OnCellFormatValueChanged
        internal virtual void OnCellFormatValueChanged(WorksheetCellFormatOptions associatedStyleOption)
        {
            Workbook workbook = this.Workbook;
            if (workbook != null)
            {
                // Only border changes affect row thickness. Any other option change just raises
                // the notification below.
                if ((associatedStyleOption & WorksheetCellFormatOptions.ApplyBorderFormatting) != 0)
                {
                    // Since the rows will already use the value as a default since there 
                    // isn't a data value, we should just dirty the row height but not the 
                    // value.
                    if (this.IsNormalStyle)
                    {
                        bool hasThickTop;
                        bool hasThickBottom;

                        BorderThickness topThickness = Utilities.GetThickness(this.StyleFormat.TopBorderStyle);
                        BorderThickness bottomThickness = Utilities.GetThickness(this.StyleFormat.BottomBorderStyle);

                        // Thick on either edge marks both the top and the bottom of default rows
                        // thick. Medium on either edge marks only the bottom. Anything thinner
                        // clears both. For example, a medium top with a thin bottom gives top
                        // false and bottom true.
                        if (topThickness == BorderThickness.Thick || bottomThickness == BorderThickness.Thick)
                        {
                            hasThickTop = true;
                            hasThickBottom = true;
                        }
                        else if (topThickness == BorderThickness.Medium || bottomThickness == BorderThickness.Medium)
                        {
                            hasThickTop = false;
                            hasThickBottom = true;
                        }
                        else
                        {
                            hasThickTop = false;
                            hasThickBottom = false;
                        }

                        foreach (Worksheet worksheet in workbook.Worksheets)
                        {
                            worksheet.DefaultRowHasThickTop = hasThickTop;
                            worksheet.DefaultRowHasThickBottom = hasThickBottom;
                        }
                    }

                    // Runs for every style, not only the normal one, and dirties the cached
                    // thicknesses of every row in every worksheet. The cost grows with the row
                    // count.
                    foreach (Worksheet worksheet in workbook.Worksheets)
                        foreach (WorksheetRow row in worksheet.Rows)
                            row.DirtyThicknesses(false, true);
                }

                // Raised for every option change, but only while the style has a workbook.
                _ChangeInfos[CellFormatValueChangedID].OnChangeProcessed(new StyleChangeContext(this), this, this);
            }
        }
        #endregion // OnCellFormatValueChanged

        #region OnChildFormatAttached
        internal void OnChildFormatAttached()
        {
            _referenceCount++;
        }
        #endregion // OnChildFormatAttached

        #region OnChildFormatDetached
        internal void OnChildFormatDetached()
        {
            _referenceCount--;
        }
        #endregion // OnChildFormatDetached

        #region OnRemovedFromCollection
        internal void OnRemovedFromCollection()
        {
            _styleFormat.DecrementReferenceCount();
        }
        #endregion // OnRemovedFromCollection

        #region Reset
        /// <summary>
        /// Resets any properties to their default value.
        /// </summary>
        public abstract void Reset();
        #endregion // Reset
        #endregion //Methods

        #region StyleChangeContext
        /// <summary>
        /// Context passed with style change notifications. Styles belong to the workbook, so Sheet
        /// is always null.
        /// </summary>
        private struct StyleChangeContext : IChangeInfoContext, IWorkbookProvider, ISheetProvider
        {
            private readonly WorkbookStyle _style;

            internal StyleChangeContext(WorkbookStyle style)
            {
                _style = style;
            }

            public Workbook Workbook { get { return _style.Workbook; } }

            public Sheet Sheet { get { return null; } }

            public object Source { get { return _style; } }
        }
        #endregion // StyleChangeContext
    }

    /// <summary>
    /// Represents a style defined by an end user.
    /// </summary>
    /// <seealso cref="WorkbookStyle"/>
    /// <seealso cref="WorkbookStyleCollection"/>
    [System.Diagnostics.DebuggerDisplay("User defined style: {Name,nq}")]
    internal class WorkbookUserDefinedStyle : WorkbookStyle
    {
        private string _name;

        internal WorkbookUserDefinedStyle(Workbook workbook, IWorksheetCellFormat styleFormat, string name)
            : base(workbook, styleFormat)
        {
            _name = name;
        }

        /// <summary>
        /// Returns the category of the style.
        /// </summary>
        internal override StyleCategory Category
        {
            get { return StyleCategory.Custom; }
        }

        /// <summary>
        /// Specifies if the style is a built-in style. Built-in styles are automatically recognized by Microsoft Excel.
        /// </summary>
        public override bool IsBuiltIn
        {
            get { return false; }
        }

        internal override bool IsNormalStyle
        {
            get { return false; }
        }

        /// <summary>
        /// Gets or sets the name of the style.
        /// </summary>
        public override string Name
        {
            get { return _name; }
            set
            {
                if (_name == value)
                    return;

                // Renames that differ only in case, compared under the workbook's culture, skip
                // validation. This stops a style from being rejected as a duplicate of its own
                // name.
                if (StringUtilities.StringCompare(_name, value, this.Workbook.CultureResolved, CompareOptions.IgnoreCase) != 0)
                    this.Workbook.Styles.ValidateNewStyleName(value, "value");

                string oldName = _name;

                _name = value;

                // Called after _name already holds the new value, with the previous name passed
                // separately.
                this.Workbook.Styles.OnStyleRenamed(this, oldName);
            }
        }

        #region Reset
        /// <summary>
        /// Resets any style properties to their default value.
        /// </summary>
        public override void Reset()
        {
            this.StyleFormatInternal.FormatOptions = WorksheetCellFormatOptions.None;
        }
        #endregion // Reset
        #region ShouldSaveIn2003
        /// <summary>
        /// User-defined styles are always written, even when no cell format refers to them.
        /// </summary>
        internal override bool ShouldSaveIn2003 { get { return true; } }
        #endregion // ShouldSaveIn2003

        #region ShouldSaveIn2007
        internal override bool ShouldSaveIn2007 { get { return true; } }
        #endregion // ShouldSaveIn2007
    }
}
