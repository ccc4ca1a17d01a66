#region Using directives
using System;
using System.Drawing;

using Infragistics.Win;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

using Infragistics.Documents.Excel;

using Infragistics.Controls.Grids.Core;

#endregion // Using directives

namespace Infragistics.Win.UltraWinSpreadsheet.Editors
{
	/// <summary>
	/// The owner of the in-place UI of a <see cref="UltraSpreadsheet"/>
	/// </summary>
	internal class CellEditorOwner : CellEditorOwnerBase
	{
		#region Constructor

		/// <summary>
		/// Shares CellEditorOwnerBase with the formula text box owner; the two differ in which
		/// editor, element and context menu they return.
		/// </summary>
		internal CellEditorOwner(UltraSpreadsheet spreadsheet) : base(spreadsheet) { }
		#endregion Constructor

		#region Methods

		/// <summary>
		/// The in-cell editor uses the spreadsheet's in-place context menu; the formula text box
		/// owner returns a different one.
		/// </summary>
		public override System.Windows.Forms.ContextMenu GetContextMenu(object ownerContext)
		{
			return this.Spreadsheet.InPlaceEditorContextMenuManager.ContextMenu;
		}

		public override EmbeddableEditorBase GetEditor(object ownerContext)
		{ 
            return this.Spreadsheet.CellEditor;
		}

		public override EmbeddableUIElementBase GetEditorElement(object ownerContext)
		{
			// The cell editor element is searched from the root of the tree, unlike the name box
			// and formula owners, which first narrow to their host element.
			UIElement mainElement = ((IUltraControlElement)this.Spreadsheet).MainUIElement;

			if (mainElement == null)
				return null;

			// Ask the embeddable editor what element type it uses for hosting itself in a UI hierarchy.
			Type editorElementType = this.GetEditor(ownerContext).GetEmbeddableElementType();

			return mainElement.GetDescendant(editorElementType) as EmbeddableUIElementBase;
		}

		/// <summary>
		/// Returns the current value that's being edited by the embedded editor
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <returns>An object that represents the value that's currently being editor by the embedded editor</returns>
		public override object GetValue(object ownerContext)
		{
			// A string context is returned as the value, which lets a caller supply the text to
			// edit directly instead of the current cell value.
			if (ownerContext is string)
				return ownerContext.ToString();

			return this.Spreadsheet.CellValue;
		}		

		public override void OnEditorMouseDown(EmbeddableUIElementBase embeddableElem, EmbeddableMouseDownEventArgs e)
		{
			// Cached so the focus check and the commit below both act on the same control.
			UltraSpreadsheet spreadsheet = this.Spreadsheet;

			//If we're in edit mode of the formulatextbox, we need to commit the change before
			//continuing
			if (spreadsheet.KeyboardFocusedObject == KeyboardFocusedObject.FormulaTextBox &&
				spreadsheet.CellEditor.IsInEditMode)
			{
				// The formula text box edit is ended before the base mouse handling moves focus
				// into the cell, so both editors are never left editing at once.
				spreadsheet.FormulaTextBoxEditor.ExitEditMode(false,false);
			}

			// Runs after the formula edit has ended, so entering edit mode on the cell starts from
			// a single active editor.
			base.OnEditorMouseDown(embeddableElem, e);
		}

		/// <summary>
		/// Returns the <see cref="EmbeddableEditorBase.Style"/> used for the <see cref="EmbeddableEditorArea"/> being requested.
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <param name="appearance">A structure used for resolving the appearance of a <see cref="ButtonUIElement"/>. Properties that are not already set will be set to non-default values. The values that are already set take precedence over the theme and density values.</param>
		/// <param name="requestedProps">A flag that indicates the properties needed to be resolved.</param>
		/// <param name="area">An <see cref="EmbeddableEditorArea"/> specifying what part of the editor is getting its appearance resolved.</param>
		/// <param name="hotTracking">A boolean indicating whether the caller is interested in hot-tracking related parts.</param>
		/// <param name="customArea">This string will be directly passed back to the owner from the provider's ResolveAppearance method, to allow the provider to identify the custom area of the editor over which the mouse is currently positioned.</param>
		/// <returns>True if any of the properties of the requestedProps flag was resolved. If false, then the editor's element's style property will be used to resolve the requestedProps flag.</returns>
		/// <remarks>If an embeddable editor doesn't override this virtual member, the owner's resolve appearance method will not be called during the provider's resolve appearance method. In this case the provider's resolve appearance won't call the owner's resolve appearance to resolve the appearance of any area.</remarks>
		public override bool ResolveAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea)
		{
			// If the editor is in edit mode then we'll apply the style of the cell.
			if (this.Spreadsheet.CellEditor.IsInEditMode)
			{
				// Cell formatting applies only while the cell editor is active; otherwise the base
				// resolution alone is used.
				Infragistics.Controls.Grids.Core.SpreadsheetCellEditManager editManager = this.Spreadsheet.Implementation.CellEditManager;
				Infragistics.Controls.Grids.Core.SpreadsheetCellEditInfo editInfo = editManager.EditInfo;

				// EditInfo can be null even in edit mode; in that case no cell formatting is
				// applied and everything falls to the base.
				if (editInfo != null)
				{
					WorksheetCellFormatData formatData = editInfo.Format;
			   
					// Every block below follows the same rule: a property already set by the
					// caller wins, and a property that gets resolved is cleared from
					// requestedProps so the base does not set it again.
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontName) &&
						(requestedProps & AppearancePropFlags.FontName) != 0)
					{
						appearance.FontData.Name = formatData.FontNameResolved;
						requestedProps = requestedProps & ~AppearancePropFlags.FontName;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontSize) &&
						(requestedProps & AppearancePropFlags.FontSize) != 0)
					{
						// The font height is stored in twips and scaled by the sheet zoom, so the
						// editor text grows with the zoom. For example, 220 twips is 11 pt at zoom
						// 1.
						double zoom = editManager.SheetManager.ZoomLevel;
						appearance.FontData.SizeInPoints = (float)SpreadsheetUtilities.ConvertTwipsToPoints(formatData.FontHeightResolved, zoom);
						requestedProps = requestedProps & ~AppearancePropFlags.FontSize;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontBold) &&
						(requestedProps & AppearancePropFlags.FontBold) != 0)
					{
						// An unresolved bold setting counts as not bold; italic and strikeout
						// below use the same False default.
						appearance.FontData.Bold = SpreadsheetUtilities.ConvertToDefaultableBoolean(formatData.FontBoldResolved, DefaultableBoolean.False);
						requestedProps = requestedProps & ~AppearancePropFlags.FontBold;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontItalic) &&
						(requestedProps & AppearancePropFlags.FontItalic) != 0)
					{
						appearance.FontData.Italic = SpreadsheetUtilities.ConvertToDefaultableBoolean(formatData.FontItalicResolved, DefaultableBoolean.False);
						requestedProps = requestedProps & ~AppearancePropFlags.FontItalic;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontStrikeout) &&
						(requestedProps & AppearancePropFlags.FontStrikeout) != 0)
					{
						appearance.FontData.Strikeout = SpreadsheetUtilities.ConvertToDefaultableBoolean(formatData.FontStrikeoutResolved, DefaultableBoolean.False);
						requestedProps = requestedProps & ~AppearancePropFlags.FontStrikeout;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontUnderline) &&
						(requestedProps & AppearancePropFlags.FontUnderline) != 0)
					{
						switch (formatData.FontUnderlineStyleResolved)
						{
							// Double underline has no appearance equivalent here, so it shows as
							// no underline.
							case FontUnderlineStyle.Default:
							case FontUnderlineStyle.None:
							case FontUnderlineStyle.Double:
								appearance.FontData.Underline = DefaultableBoolean.False;
								break;
							case FontUnderlineStyle.Single:
								appearance.FontData.Underline = DefaultableBoolean.True;
								break;
							// For the accounting styles and any unknown style, Underline is left
							// as it was, yet the flag is still cleared below, so the base never
							// resolves it.
							case FontUnderlineStyle.SingleAccounting:
							case FontUnderlineStyle.DoubleAccounting:
							default:
								break;
						}

						requestedProps = requestedProps & ~AppearancePropFlags.FontUnderline;
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.TextVAlign) &&
						(requestedProps & AppearancePropFlags.TextVAlign) != 0)
					{
						VAlign valign = SpreadsheetUtilities.ConvertToVAlign(editInfo.ValueInfo.VerticalAlignment);

						// A Default alignment leaves the flag requested, so the base supplies the
						// alignment; horizontal alignment below does the same.
						if (valign != VAlign.Default)
						{
							appearance.TextVAlign = valign;
							requestedProps = requestedProps & ~AppearancePropFlags.TextVAlign;
						}
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.TextHAlign) &&
						(requestedProps & AppearancePropFlags.TextHAlign) != 0)
					{
						HAlign align = SpreadsheetUtilities.ConvertToHAlign(editInfo.ValueInfo.HorizontalAlignment);

						if (align != HAlign.Default)
						{
							appearance.TextHAlign = align;
							requestedProps = requestedProps & ~AppearancePropFlags.TextHAlign;
						}
					}
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor) &&
						(requestedProps & AppearancePropFlags.ForeColor) != 0)
					{
						Color? color = formatData.FontColorInfoResolved.ToResolved(this.Spreadsheet.Workbook, true).Color;

						// When the resolved font color has no concrete value, ForeColor stays
						// unset but the flag is still cleared, so the base does not apply its own
						// color.
						if (color.HasValue)
							appearance.ForeColor = color.Value;

						requestedProps = requestedProps & ~AppearancePropFlags.ForeColor;
					}

					// Use a transparent back color so that the theme color is not used
					// when the cell has no fill.
					if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) &&
						(requestedProps & AppearancePropFlags.BackColor) != 0)
					{
						// Transparent lets the cell's own rendering show through behind the text
						// instead of a solid editor background.
						appearance.BackColor = System.Drawing.Color.Transparent;
						requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
					}
				}
			}

			return base.ResolveAppearance(ownerContext, ref appearance, ref requestedProps, area, hotTracking, customArea);
		}

		/// <summary>
		/// Returns whether the text in the editor wraps.
		/// </summary>
		/// <param name="ownerContext">The context in which the owner's methods are being called.</param>
		/// <returns>True since the text is always wrapped.</returns>
		public override bool WrapText(object ownerContext)
		{
			// Wrapping is always on here regardless of the cell's wrap setting.
			return true;
		}
		#endregion //Methods
	}
}
