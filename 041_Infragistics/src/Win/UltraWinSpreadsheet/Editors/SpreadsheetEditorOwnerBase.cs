using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet.Editors
{
    /// <summary>
    /// The base EmbeddableEditorOwner implementation providing common overrides for embeddable editors used in a <see cref="UltraSpreadsheetFormulaBar"/>.
    /// </summary>
    internal abstract class SpreadsheetEditorOwnerBase : EmbeddableEditorOwnerBase
    {
        private UltraSpreadsheet spreadsheet;

        /// <summary>
        /// Creates a new instance of a the owner.
        /// </summary>
        /// <param name="spreadsheet">An <see cref="UltraSpreadsheet"/> instance.</param>
        internal SpreadsheetEditorOwnerBase(UltraSpreadsheet spreadsheet)
        {
            // Every derived owner reads the control through the Spreadsheet property, which
            // returns this reference.
            this.spreadsheet = spreadsheet;
        }

        /// <summary>
        /// Returns true if the owner is currently in design mode.
        /// </summary>
        public override bool DesignMode
        {
            get { return this.Spreadsheet.IsDesignMode; }
        }

        #region GetButtonStyle

        /// <summary>
        /// Returns a <see cref="UIElementButtonStyle"/> indicating how the button elements should be drawn if the <see cref="EmbeddableEditorBase.Style"/> is set
        /// to <see cref="Infragistics.Win.EditorButtonDisplayStyle.Always"/>.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <param name="buttonStyle">A <see cref="UIElementButtonStyle"/>.</param>
        /// <returns>True if the <see cref="EmbeddableEditorBase.Style"/> is set to <see cref="Infragistics.Win.EditorButtonDisplayStyle.Always"/> and
        /// the style of the embedded button should be set to the returned value.</returns>
        public override bool GetButtonStyle(object ownerContext, out UIElementButtonStyle buttonStyle)
        {
            // Always reports a fixed button style, so the owner style is applied whatever the
            // editor's button display setting.
            buttonStyle = UIElementButtonStyle.Office2013Button;

    		return true;
        }

        #endregion //GetButtonStyle

        #region GetControl

        /// <summary>
        /// Returns the spreadsheet's <see cref="UltraSpreadsheet"/> .
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>An <see cref="UltraSpreadsheet"/> that the <see cref="SpreadsheetCellEditor"/> is attached to.</returns>
        public override System.Windows.Forms.Control GetControl(object ownerContext)
        {
            // The spreadsheet itself is reported as the hosting control for all of these editors.
            return this.Spreadsheet;
        }

        #endregion //GetControl

        #region GetScrollBarViewStyle

        /// <summary>
        /// Returns the view style of any scroll bar that could appear in the multi-line embeddable editor (never actually used).
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>A <see cref="Infragistics.Win.UltraWinScrollBar.ScrollBarViewStyle"/>.</returns>
        public override Infragistics.Win.UltraWinScrollBar.ScrollBarViewStyle GetScrollBarViewStyle(object ownerContext)
        {
            // This style is fixed and does not follow the ScrollBarLook returned below.
            return Infragistics.Win.UltraWinScrollBar.ScrollBarViewStyle.Office2013;
        }

        #endregion //GetScrollBarViewStyle

        #region GetScrollBarLook

        /// <summary>
        /// Returns the <see cref="Infragistics.Win.UltraWinScrollBar.ScrollBarLook"/> to use for the scroll bars in
        /// this spreadsheet.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>A <see cref="Infragistics.Win.UltraWinScrollBar.ScrollBarLook"/>.</returns>
        public override Infragistics.Win.UltraWinScrollBar.ScrollBarLook GetScrollBarLook(object ownerContext)
        {
            return this.Spreadsheet.ScrollBarLook;
        }

        #endregion //GetScrollBarLook

        #region OnEditorMouseDown

        /// <summary>
        /// Called when the mouse is pressed on an element that is handled by the owner.
        /// </summary>
        /// <param name="embeddableElem">The <see cref="EmbeddableUIElementBase"/> that the mouse is being pressed on.</param>
        /// <param name="e">An <see cref="EmbeddableMouseDownEventArgs"/> containing information about the event.</param>
        public override void OnEditorMouseDown(EmbeddableUIElementBase embeddableElem, EmbeddableMouseDownEventArgs e)
        {
            // Get the highest embeddable UIElement.
            embeddableElem = embeddableElem.HighestLevelEmbeddableElement;

            // Get the spreadsheet.
            UltraSpreadsheet spreadsheet = this.Spreadsheet;

            // If this is a mouse down of the left button...
            if (e.MouseArgs.Button == System.Windows.Forms.MouseButtons.Left && spreadsheet.CanSetKeyboardFocusedObject(embeddableElem))
            {
                // Enter into edit mode.
                spreadsheet.EnterEditModeOnEditor(embeddableElem, true);
            }
        }

        #endregion //OnEditorMouseDown

        #region Spreadsheet

        internal UltraSpreadsheet Spreadsheet
        {
            get { return this.spreadsheet; }
        }

        #endregion //Spreadsheet
    }
}
