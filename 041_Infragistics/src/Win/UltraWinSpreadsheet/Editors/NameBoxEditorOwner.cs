using Infragistics.Win;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

using System;

namespace Infragistics.Win.UltraWinSpreadsheet.Editors
{
    /// <summary>
    /// The owner of the embedded editor that is used for editing the names in the <see cref="Infragistics.Win.UltraWinSpreadsheet.UIElements.NameBoxUIElement"/>.
    /// </summary>
    internal class NameBoxEditorOwner : SpreadsheetEditorOwnerBase
    {
        /// <summary>
        /// Created on first read of ValueList and kept for the life of the owner, so the dropdown
        /// always gets the same list instance.
        /// </summary>
        private ValueList valueList;

        /// <summary>
        /// The spreadsheet is only stored here; every member reads the editor, value and formula
        /// bar from it on demand.
        /// </summary>
        internal NameBoxEditorOwner(UltraSpreadsheet spreadsheet)
            : base(spreadsheet)
        {
        }

        /// <summary>
        /// This method is called by an element when the user clicks on it, in which case if true is returned the editor goes into edit mode.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>true if the editor should be activated, otherwise false.</returns>
        public override bool EnterEditModeOnClick(object ownerContext)
        {
            // A click never starts editing the name box through this path; mouse presses are
            // routed through OnEditorMouseDown in the base class instead.
            return false;
        }

        /// <summary>
        /// Returns the <see cref="NameBoxEditor"/> used for editing the names in the <see cref="NameBoxUIElement"/>.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>An <see cref="NameBoxEditor"/> that will be managed and embedded in the UI of the name box.</returns>
        public override EmbeddableEditorBase GetEditor(object ownerContext)
        {
            // The editor is owned by the spreadsheet, so GetEditorElement asks this same instance
            // for its element type.
            return this.Spreadsheet.NameBoxEditor;
        }

        /// <summary>
        /// Returns the <see cref="EmbeddableUIElementBase"/> of the editor used for editing the names in the <see cref="NameBoxUIElement"/> in a UIElement tree.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>An <see cref="EmbeddableUIElementBase"/>.</returns>
        public override EmbeddableUIElementBase GetEditorElement(object ownerContext)
        {
            // If the spreadsheet's MainUIElement is null then there is no hierarchy for us to navigate to get the element, so just return null.
            UIElement mainUIElement = ((IUltraControlElement)this.Spreadsheet).MainUIElement;
            // Before the control builds its element tree there is nothing to search, so callers
            // must handle a null editor element.
            if (mainUIElement == null)
                return null;

            // Get the element which owns the editor, the NameBoxUIElement.
            mainUIElement = mainUIElement.GetDescendant(typeof(NameBoxUIElement)) as EmbeddableUIElementBase;
            // The editor element is searched only beneath the name box, which keeps the formula
            // text box editor from being matched if both share an element type.
            if (mainUIElement == null)
                return null;

            // Ask the embeddable editor what element type it uses for hosting itself in a UI hierarchy.
            Type editorElementType = this.GetEditor(ownerContext).GetEmbeddableElementType();

            // Now get the editor element.
            return mainUIElement.GetDescendant(editorElementType) as EmbeddableUIElementBase;
        }

        /// <summary>
        /// Returns the current value that's being edited by the embedded editor.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>An object that represents the value that's currently being editor by the embedded editor.</returns>
        public override object GetValue(object ownerContext)
        {
            // The displayed value comes from the spreadsheet implementation, not from the value
            // list, so the list can be empty while a name still shows.
            return this.Spreadsheet.Implementation.NameBoxValue;
        }

        /// <summary>
        /// Overridden.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>A ValueList which contains the items to be displayed in the dropdown.</returns>
        public override IValueList GetValueList(object ownerContext)
        {
            // Goes through the property so the list is created lazily and never returned as null.
            return this.ValueList;
        }

        /// <summary>
        /// This method is called by an element when a key is pressed, in which case if a true is returned the editor goes into edit mode.
        /// </summary>
        /// <param name="keyData">Information about the key that's being pressed.</param>
        /// <param name="element">The element that may enter edit mode.</param>
        /// <returns>True is returned if this key is mapped to operations that should cause the editor to enter edit mode when pressed on the element or its child elements.</returns>
        public override bool IsKeyMapped(System.Windows.Forms.Keys keyData, EmbeddableUIElementBase element)
        {
            // Tab and Escape count as mapped so the name box handles them itself while editing,
            // rather than letting them fall through to the spreadsheet.
            if (keyData == System.Windows.Forms.Keys.Tab ||
                keyData == System.Windows.Forms.Keys.Escape)
                return true;

            return base.IsKeyMapped(keyData, element);
        }

        /// <summary>
        /// Overridden.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <returns>False as the name box is a single line editor.</returns>
        public override bool IsMultiLine(object ownerContext)
        {
            // The name box shows one line, unlike the formula text box owner, which returns true.
            return false;
        }

        /// <summary>
        /// Returns the <see cref="NameBoxEditor"/> area whose appearance is being resolved. Each embeddable editor may expose its own set of areas which will be calculated by the editor during its ResolveAppearance method.
        /// </summary>
        /// <param name="ownerContext">The context in which the owner's methods are being called.</param>
        /// <param name="appearance">A structure used for resolving the appearance of a spreadsheet's text box. Properties that are not already set will be set to non-default values. The values that are already set take precedence over the theme and density values.</param>
        /// <param name="requestedProps">A flag that indicates the properties needed to be resolved.</param>
        /// <param name="area">An <see cref="EmbeddableEditorArea"/> specifying what part of the editor is getting its appearance resolved.</param>
        /// <param name="hotTracking">A Boolean indicating whether the caller is interested in hot-tracking related parts.</param>
        /// <param name="customArea">This string will be directly passed back to the owner from the provider's ResolveAppearance method, to allow the provider to identify the custom area of the editor over which the mouse is currently positioned.</param>
        /// <returns>True if any of the properties of the requestedProps flag was resolved. If false, then the editor's element's style property will be used to resolve the requestedProps flag.</returns>
        public override bool ResolveAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea)
        {
            // Only the text area and the unspecified area take the formula bar's name box styling;
            // buttons and other areas go straight to the base resolution.
            if (area == EmbeddableEditorArea.None ||
                EmbeddableEditorArea.Text == area)
            {
                // Get the spreadsheet's formula bar.
                UltraSpreadsheetFormulaBar formulaBar = this.Spreadsheet.FormulaBar;

                // Calculate the states.
                States states = States.None;
                // HotTracking replaces None rather than being combined with it, so only the
                // hot-tracking state is ever passed.
                if (hotTracking)
                    states = States.HotTracking;

                // The formula bar fills in what it can and clears those bits from requestedProps,
                // so the base call only resolves what is still missing.
                formulaBar.ResolveNameBoxAppearance(ref appearance, ref requestedProps, states);
            }

            // The base is always called, even after the formula bar has resolved some properties,
            // so any leftover requested properties still get values.
            return base.ResolveAppearance(ownerContext, ref appearance, ref requestedProps, area, hotTracking, customArea); ;
        }

        /// <summary>
        /// Returns the list of values that the items in the name box will be populated.
        /// </summary>
        public ValueList ValueList
        {
            // Not thread safe, which is fine because it is only reached from the UI thread of the
            // control.
            get
            {
                if (this.valueList == null)
                {
                    this.valueList = new ValueList();
                }

                return this.valueList;
            }
        }
    }
}
