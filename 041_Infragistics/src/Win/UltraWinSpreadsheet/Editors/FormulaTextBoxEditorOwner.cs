#region Using directives
using System;

using Infragistics.Win;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
#endregion // Using directives

namespace Infragistics.Win.UltraWinSpreadsheet.Editors
{
	/// <summary>
	/// Owner for the ultraspreadsheet's textbox editors
	/// </summary>
	internal class FormulaTextBoxEditorOwner : CellEditorOwnerBase
	{
		#region Constructor

		/// <summary>
		/// Shares CellEditorOwnerBase with the in-cell editor owner, so both get the same common
		/// editing behavior.
		/// </summary>
		internal FormulaTextBoxEditorOwner(UltraSpreadsheet spreadsheet) : base(spreadsheet) { }
		#endregion Constructor
    
		#region Methods

		public override System.Windows.Forms.ContextMenu GetContextMenu(object ownerContext)
		{
			// The formula text box has its own context menu, separate from the in-cell editor's.
			return this.Spreadsheet.FormulaTextBoxContextMenu.ContextMenu;
		}

		public override EmbeddableEditorBase GetEditor(object ownerContext)
		{ 
            // The formula text box editor is owned by the spreadsheet and is looked up on each
            // call.
            return this.Spreadsheet.FormulaTextBoxEditor;
		}

		public override EmbeddableUIElementBase GetEditorElement(object ownerContext)
		{
			// If the spreadsheet's MainUIElement is null then there is no hierarchy for us to navigate to get the element, so just return null.
			UIElement mainUIElement = ((IUltraControlElement)this.Spreadsheet).MainUIElement;
			// With no element tree yet there is nothing to search, so callers must expect null.
			if (mainUIElement == null)
				return null;

			// Get the element which owns the editor.
			mainUIElement = mainUIElement.GetDescendant(typeof(FormulaTextBoxUIElement)) as EmbeddableUIElementBase;
			if (mainUIElement == null)
				return null;

			// Ask the embeddable editor what element type it uses for hosting itself in a UI hierarchy.
			Type editorElementType = this.GetEditor(ownerContext).GetEmbeddableElementType();

			// Now get the editor element.
			return mainUIElement.GetDescendant(editorElementType) as EmbeddableUIElementBase;
		}

		/// <summary>
		/// Returns the current value that's being edited by the embedded editor
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <returns>An object that represents the value that's currently being editor by the embedded editor</returns>
		public override object GetValue(object ownerContext)
		{
            // When we are entering a formula into the cell directly, we need to get the formula from the cell editor.
            // 
            if ( this.Spreadsheet.IsInEditMode && this.Spreadsheet.CellEditor.IsInEditMode )
                return this.Spreadsheet.CellEditor.GetText( true );

			// Outside in-cell editing, the formula bar shows the spreadsheet's own value for the
			// active cell.
			return this.Spreadsheet.FormulaTextBoxValue;
		}

		/// <summary>
		/// Returns whether the editor allows multiple lines of text.
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <returns>True since the spreadsheet's textbox allows multiline editing</returns>
        public override bool IsMultiLine(object ownerContext)
		{
            // Multiline lets the formula bar show and edit text across several lines, unlike the
            // single line name box.
            return true;
		}

		/// <summary>
		/// Resolves the appearance of the formula text box.
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <param name="appearance">The appearance being resolved.</param>
		/// <param name="requestedProps">A flag that indicates the properties needed to be resolved.</param>
		/// <param name="area">The part of the editor that is getting its appearance resolved.</param>
		/// <param name="hotTracking">A boolean indicating whether the caller is interested in hot-tracking related parts.</param>
		/// <param name="customArea">The custom area of the editor.</param>
		/// <returns>True if any of the properties of the requestedProps flag was resolved.</returns>
		public override bool ResolveAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea)
		{
			// Only the text area and the unspecified area take the formula bar styling; other
			// areas fall through to the base.
			if (area == EmbeddableEditorArea.None ||
				EmbeddableEditorArea.Text == area)
			{
				// Get the spreadsheet's formula bar.
				UltraSpreadsheetFormulaBar formulaBar = this.Spreadsheet.FormulaBar;

				// Calculate the states.
				States states = States.None;
				if (hotTracking)
					states = States.HotTracking;

				// Bits resolved by the formula bar are cleared from requestedProps before the base
				// call runs.
				formulaBar.ResolveFormulaTextBoxAppearance(ref appearance, ref requestedProps, states);
			}

			// The base is always called afterwards, so any unresolved properties still get values.
			return base.ResolveAppearance(ownerContext, ref appearance, ref requestedProps, area, hotTracking, customArea); ;
		}
		#endregion //Methods
	}
}
