using System;
using Infragistics.Win;
using Infragistics.Win.UIElementAbstractions;
using Infragistics.Controls.Grids.Core;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    /// <summary>
    /// The ui element for a row or column splitter.
    /// </summary>
    public class RowColSplitterUIElement : RowColSplitterUIElementBase
    {
        #region Private Members

        /// <summary>
        /// Fixed at construction; there is no setter, so a splitter never switches between row and
        /// column.
        /// </summary>
        private bool isRow;

        /// <summary>
        /// Assigned only through the internal setters below and null until the owning area sets
        /// them.
        /// </summary>
        private SpreadsheetScrollRegion regionBefore;
        private SpreadsheetScrollRegion regionAfter;
        #endregion // Private Members

        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="parent">The parent UI element.</param>
        /// <param name="isRow">True if this is a row splitter; otherwise false.</param>
        public RowColSplitterUIElement(SpreadsheetAreaUIElement parent, bool isRow)
            : base(parent)
        {
            this.isRow = isRow;
        }
        #endregion // Constructor

        #region Public Properties

        /// <summary>
        /// Returns true if this is a row splitter; otherwise it is a column splitter.
        /// </summary>
        public bool IsRow
        {
            get { return this.isRow; }
        }
        #endregion //Public Properties

        #region Base Class Method Overrides

        #region GetContext
        /// <summary>
        /// Overridden; returns an object that describes an aspect of this element.
        /// </summary>
        /// <param name="type">An object describing the type of context being requested. If null is passed, this method should return the primary context for this object.</param>
        /// <param name="checkParentElementContexts">If true, this object should query all parent elements when checking for contexts.</param>
        /// <returns>The context of the element</returns>
        public override object GetContext(Type type, bool checkParentElementContexts)
        {
            // A row splitter is a horizontal bar that moves up and down, so it reports Horizontal;
            // a column splitter reports Vertical.
            if (type == typeof(System.Windows.Forms.Orientation))
                return this.isRow ? System.Windows.Forms.Orientation.Horizontal : System.Windows.Forms.Orientation.Vertical;

            // Any other context type falls through to the base lookup, which may also search
            // parent elements.
            return base.GetContext(type, checkParentElementContexts);
        }

        #endregion // GetContext

        #region InitAppearance
        /// <summary>
        /// Initializes the appearance for this kind of element.
        /// </summary>
        /// <param name="appearance">The appearance to initialize.</param>
        /// <param name="requestedProps">Requested properties.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            UltraSpreadsheet spreadsheet = this.Spreadsheet;
            // Appearance depends on both orientation and the enabled state, so a change to either
            // needs a repaint to show.
            spreadsheet.SpreadsheetLook.ResolveSplitterAppearance(ref appearance, ref requestedProps, this.IsRow, this.Enabled);
        }
        #endregion //InitAppearance

        #endregion // Base Class Method Overrides

        #region Internal Properties

        internal override Infragistics.Controls.Grids.Core.PaneSplitterType SplitterType
        {
            // Keeps the shared splitter type in step with IsRow; the two must never disagree.
            get { return this.isRow ? PaneSplitterType.RowSplitter : PaneSplitterType.ColumnSplitter; }
        }
        #endregion // Internal Properties

        #region Public Properties

        /// <summary>
        /// Returns the <see cref="SpreadsheetScrollRegion"/> that is located on one side of the splitter.
        /// </summary>
        public SpreadsheetScrollRegion RegionBefore
        {
            get { return this.regionBefore; }
            internal set { this.regionBefore = value; }
        }

        /// <summary>
        /// Returns the <see cref="SpreadsheetScrollRegion"/> that is located on one side of the splitter.
        /// </summary>
        public SpreadsheetScrollRegion RegionAfter
        {
            get { return this.regionAfter; }
            internal set { this.regionAfter = value; }
        }
        #endregion // Public Properties
    }
}
