namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    /// <remarks>
    /// <p class="body">This UIElement provides a border for the tab area.</p>
    /// <p class="note"><b>Note:</b> This UIElement is for internal purposes only. </p>
    /// </remarks>
    public class TabAreaBorderUIElement : UIElement
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TabAreaBorderUIElement"/> class.
        /// </summary>
        public TabAreaBorderUIElement(UIElement parent)
            : base(parent)
        {
        }

        #region Spreadsheet
        internal UltraSpreadsheet Spreadsheet
        {
            get { return SpreadsheetUtilities.GetSpreadsheet(this); }
        }
        #endregion Spreadsheet

        #region SpreadsheetAreaUIElement
        internal SpreadsheetAreaUIElement SpreadsheetAreaUIElement
        {
            get { return this.GetAncestor(typeof(SpreadsheetAreaUIElement)) as SpreadsheetAreaUIElement; }
        }
        #endregion SpreadsheetAreaUIElement

        #region Base Class Overrides
        #region InitAppearance

        /// <summary>
        /// Called to allow an element to cascade appearance properties
        /// </summary>
        /// <param name="appearance">Incoming appearance. 
        /// Modify this object directly to cascade property values.</param>
        /// <param name="requestedProps"> Appearance properties that are not already resolved. Only these need to be cascaded.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref
            AppearancePropFlags requestedProps)
        {            
            UltraSpreadsheet spreadsheet = this.Spreadsheet;
            // Border appearance comes entirely from the spreadsheet look.
            spreadsheet.SpreadsheetLook.ResolveTabAreaBorderAppearance(ref appearance, ref requestedProps);
        }

        #endregion InitAppearance
        #endregion Base Class Overrides
    }
}
