namespace Infragistics.Controls.Grids.Core
{
	using System;
	using Infragistics.Documents.Excel;
	using Infragistics.Portable.Runtime;

    /// <summary>
    /// Provides information about formatting a range of cells in a worksheet.
    /// </summary>
    [WpfWidget]
    [WFWidget]
    internal class SpreadsheetCellRangeFormat : PropertyChangeNotifierExtended, IWidgetInternalObject
    {
        #region Members
        /// <summary>
        /// This is assigned only through ManageListenerHelper, so that this object is subscribed to
        /// the format's change notifications.
        /// </summary>
        private RangeWorksheetCellFormatBase _format;
        /// <summary>
        /// When set, this takes the place of the format's font for reads; setters on other
        /// properties still write through to _format.
        /// </summary>
        private IWorkbookFont _fontOverride;

        #region External Object

        internal Win.UltraWinSpreadsheet.SpreadsheetCellRangeFormat ExternalObject;

        internal virtual Win.UltraWinSpreadsheet.SpreadsheetCellRangeFormat CreateExternalObject()
        {
            return new Win.UltraWinSpreadsheet.SpreadsheetCellRangeFormat(this);
        }

        /// <summary>
        /// A stored ExternalObject is returned as is; otherwise each read builds a new wrapper.
        /// </summary>
        object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }


        #endregion External Object

        #endregion // Members

        #region Constructor

        internal SpreadsheetCellRangeFormat(RangeWorksheetCellFormatBase format)
        {
            // The format is required, and every property below dereferences _format without a null
            // check.
            Infragistics.CoreUtilities.ValidateNotNull( format );
            // This stores the format in _format and hooks this instance as a listener; the true
            // argument is passed on to the helper.
            PropertyChangeListenerList.ManageListenerHelper<RangeWorksheetCellFormatBase>( ref _format, format, this, true );
        }

        #endregion // Constructor
        
        #region Base class overrides

        /// <summary>
        /// Changes from the wrapped format are re-raised under the same property name, so bindings
        /// on this object update when the range format changes.
        /// </summary>
        internal override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            if (sender == _format)
            {
                this.OnPropertyChanged(property);
            }

            // The base call runs for every sender, including senders other than _format.
            base.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        #endregion // Base class overrides

        #region Public Properties

        /// <summary>
        /// Gets or sets the alignment of the contents horizontally.
        /// </summary>
        public HorizontalCellAlignment Alignment
        {
            get { return _format.Alignment; }
            set { _format.Alignment = value; }
        }

        /// <summary>
        /// Gets or sets the fill of the cell.
        /// </summary>
        public CellFill Fill
        {
            get { return _format.Fill; }
            set { _format.Fill = value; }
        }

        /// <summary>
        /// Gets the <see cref="IWorkbookFont"/> describing the font formatting of the range.
        /// </summary>
        public IWorkbookFont Font
        {
            // The override is read first; a null override falls back to the format's own font.
            get { return _fontOverride ?? _format.Font; }
        }

        /// <summary>
        /// Gets or sets the <see cref="String"/> that defines the number formatting that should be applied to the cell value.
        /// </summary>
        public string FormatString
        {
            get { return _format.FormatString; }
            set { _format.FormatString = value; }
        }

        /// <summary>
        /// Gets or sets the indent.
        /// </summary>
        /// <remarks>
        /// As this property is interpreted the vertical and horizontal alignment must be set to the appropriate value which allows an indent to be valid.
        /// </remarks>
        public int Indent
        {
            get { return _format.Indent; }
            set { _format.Indent = value; }
        }

		/// <summary>
		/// Gets or sets the hidden property for all cells in the range. <seealso cref="ExcelDefaultableBoolean"/>
		/// </summary>
        public ExcelDefaultableBoolean Hidden
        {
            get { return _format.Hidden; }
            set { _format.Hidden = value; }
        }

		/// <summary>
		/// Gets or sets the locked property for all cells in the range. <seealso cref="ExcelDefaultableBoolean"/>
		/// </summary>
        public ExcelDefaultableBoolean Locked
        {
            get { return _format.Locked; }
            set { _format.Locked = value; }
        }

        /// <summary>
        /// Gets or sets the clockwise rotation.
        /// </summary>
        public int Rotation
        {
            get { return _format.Rotation; }
            set { _format.Rotation = value; }
        }

		/// <summary>
		/// Gets or sets the setting to cause text in the cell to shrink to fit the column. <seealso cref="ExcelDefaultableBoolean"/>
		/// </summary>
		public ExcelDefaultableBoolean ShrinkToFit
        {
            get { return _format.ShrinkToFit; }
            set { _format.ShrinkToFit = value; }
        }

        /// <summary>
        /// Gets or sets the <see cref="WorkbookStyle"/> that represents the range's formatting.
        /// </summary>
        public WorkbookStyle Style
        {
            get { return _format.Style; }
            set { _format.Style = value; }
        }

        /// <summary>
        /// Gets or sets the alignment of the contents vertically.
        /// </summary>
        public VerticalCellAlignment VerticalAlignment
        {
            get { return _format.VerticalAlignment; }
            set { _format.VerticalAlignment = value; }
        }

        /// <summary>
        /// Gets or sets a flag indicating whether text in the cell should be wrapped.
        /// </summary>
        public ExcelDefaultableBoolean WrapText
        {
            get { return _format.WrapText; }
            set { _format.WrapText = value; }
        }

        #endregion // Public Properties

        #region Public Methods

        /// <summary>
        /// Sets the borders of the range.
        /// </summary>
        /// <param name="borders">The borders to set.</param>
        /// <param name="borderColor">The color of the borders.</param>
        /// <param name="borderStyle">The line style of the borders.</param>
        public void SetBorders(SpreadsheetCellRangeBorders borders, WorkbookColorInfo borderColor, CellBorderLineStyle borderStyle)
        {
            _format.SetBorders(borders, borderColor, borderStyle);
        }

        #endregion // Public Methods

        #region Internal Methods

        /// <summary>
        /// A notification is raised only on an actual change of reference, so setting the same font
        /// twice does not notify twice. Passing null clears the override.
        /// </summary>
        internal void SetFontOverride(IWorkbookFont font)
        {
            if (font != _fontOverride)
            {
                _fontOverride = font;
                this.OnPropertyChanged("Font");
            }
        }

        #endregion // Internal Methods
    }
}
