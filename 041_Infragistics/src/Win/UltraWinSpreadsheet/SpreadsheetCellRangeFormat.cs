using System.Linq;
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using Infragistics.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.ComponentModel.Design;
using Infragistics.Documents.Excel;
using System.Drawing;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Represents cell formatting that can be applied to a <see cref="SpreadsheetCellRange"/>.
	/// </summary>

	public class SpreadsheetCellRangeFormat : IWidgetExternalObject
	{
		#region Fields

		/// <summary>
		/// Readonly, so each wrapper stays bound to one core format for its whole lifetime.
		/// </summary>
		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetCellRangeFormat _implementation;

		#endregion //Fields

		#region Constructor

		internal SpreadsheetCellRangeFormat(global::Infragistics.Controls.Grids.Core.SpreadsheetCellRangeFormat impl)
		{
			_implementation = impl;
			// Registers this wrapper on the core object, so mapping the core format to its public
			// wrapper yields this instance.
			impl.ExternalObject = this;
		}

		#endregion //Constructor

		#region Alignment

		/// <summary>
		/// Gets or sets the horizontal alignment of content in cell.
		/// </summary>
		public global::Infragistics.Documents.Excel.HorizontalCellAlignment Alignment
		{
			get { return Implementation.Alignment; }
			// Getters and setters forward straight to the core format. This class keeps no value
			// of its own.
			set { Implementation.Alignment = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeAlignment()
		{
			// Each ShouldSerializeX and ResetX pair follows the System.ComponentModel naming
			// convention that designers and property grids find by reflection. Both methods in a
			// pair must use the same default, which is General here.
			return this.Alignment != HorizontalCellAlignment.General;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAlignment()
		{
			this.Alignment = HorizontalCellAlignment.General;
		}

		#endregion //Alignment

		#region Fill

		/// <summary>
		/// Gets or sets the background or foreground fill color to use when filling in the cell background.
		/// </summary>
		/// <remarks>
		/// <p class="body">If the <see cref="CellFillPattern"/> is a solid pattern the cell will be filled with the background <see cref="CellFill.Color"/> or
		/// if that is not set then the pattern foreground color will be used as the background color; if the <see cref="CellFillPattern"/> is not
		/// a solid pattern then the cell will be filled with a pattern between the background and foreground colors.</p>
		/// </remarks>
		public global::Infragistics.Documents.Excel.CellFill Fill
		{
			get { return Implementation.Fill; }
			set { Implementation.Fill = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeFill()
		{
			// Reference-typed properties (Fill, FormatString and Style) count as default only when
			// null.
			return this.Fill != null;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetFill()
		{
			this.Fill = null;
		}

		#endregion //Fill

		#region Font



		/// <summary>
		/// Gets the font of the content in the cell.
		/// </summary>

		public global::Infragistics.Documents.Excel.IWorkbookFont Font
		{
			// Read-only, so it has no ShouldSerialize or Reset pair, and Reset leaves the font
			// untouched.
			get { return Implementation.Font; }
		}

		#endregion //Font

		#region Format

		#region FormatString

		/// <summary>
		/// Gets or sets the format string to use for the cell.
		/// </summary>

		public string FormatString
		{
			get { return Implementation.FormatString; }
			set { Implementation.FormatString = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeFormatString()
		{
			return this.FormatString != null;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetFormatString()
		{
			this.FormatString = null;
		}

		#endregion //FormatString

		#endregion //Format

		#region Hidden

		/// <summary>
		/// Gets or sets whether the cell content should be hid from the display.
		/// </summary>
		public global::Infragistics.Documents.Excel.ExcelDefaultableBoolean Hidden
		{
			get { return Implementation.Hidden; }
			set { Implementation.Hidden = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeHidden()
		{
			// The tri-state properties default to ExcelDefaultableBoolean.Default, meaning no
			// explicit true or false is set.
			return this.Hidden != ExcelDefaultableBoolean.Default;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHidden()
		{
			this.Hidden = ExcelDefaultableBoolean.Default;
		}

		#endregion //Hidden

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetCellRangeFormat Implementation { get { return this._implementation; } }

		#endregion //Implementation

		#region Indent

		/// <summary>
		/// Gets or sets the number of characters indented from the edge of the cell.
		/// </summary>
		public int Indent
		{
			get { return Implementation.Indent; }
			set { Implementation.Indent = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeIndent()
		{
			// Zero is the default for both Indent and Rotation.
			return this.Indent != 0;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetIndent()
		{
			this.Indent = 0;
		}

		#endregion //Indent

		/// <summary>
		/// Lets shared widget code reach the core format from this wrapper.
		/// </summary>
		object IWidgetExternalObject.InternalObject { get { return Implementation; } }

		#region Locked

		/// <summary>
		/// Gets or sets whether the cell content is locked and that its contents cannot be edited in the cell.
		/// </summary>
		public global::Infragistics.Documents.Excel.ExcelDefaultableBoolean Locked
		{
			get { return Implementation.Locked; }
			set { Implementation.Locked = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeLocked()
		{
			return this.Locked != ExcelDefaultableBoolean.Default;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetLocked()
		{
			this.Locked = ExcelDefaultableBoolean.Default;
		}

		#endregion //Locked

		#region Rotation

		/// <summary>
		/// Gets or sets the angle at which to rotate the cell content.
		/// </summary>
		public int Rotation
		{
			get { return Implementation.Rotation; }
			set { Implementation.Rotation = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeRotation()
		{
			return this.Rotation != 0;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRotation()
		{
			this.Rotation = 0;
		}

		#endregion //Rotation

		#region ShrinkToFit

		/// <summary>
		/// Gets or sets whether to shrink the content if the width of the cell is not large enough to fit the cell contents.
		/// </summary>
		public global::Infragistics.Documents.Excel.ExcelDefaultableBoolean ShrinkToFit
		{
			get { return Implementation.ShrinkToFit; }
			set { Implementation.ShrinkToFit = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeShrinkToFit()
		{
			return this.ShrinkToFit != ExcelDefaultableBoolean.Default;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetShrinkToFit()
		{
			this.ShrinkToFit = ExcelDefaultableBoolean.Default;
		}

		#endregion //ShrinkToFit

		#region Style

		/// <summary>
		/// Gets or sets the cell style to apply to the cell.
		/// </summary>

		public global::Infragistics.Documents.Excel.WorkbookStyle Style
		{
			get { return Implementation.Style; }
			set { Implementation.Style = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeStyle()
		{
			return this.Style != null;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetStyle()
		{
			this.Style = null;
		}

		#endregion //Style

		#region VerticalAlignment

		/// <summary>
		/// Gets or sets the veritcal alignment for content in the cell.
		/// </summary>
		public global::Infragistics.Documents.Excel.VerticalCellAlignment VerticalAlignment
		{
			get { return Implementation.VerticalAlignment; }
			set { Implementation.VerticalAlignment = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeVerticalAlignment()
		{
			// The vertical default is Bottom, not Top, and both ShouldSerialize and Reset must
			// keep using that same value.
			return this.VerticalAlignment != VerticalCellAlignment.Bottom;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetVerticalAlignment()
		{
			this.VerticalAlignment = VerticalCellAlignment.Bottom;
		}

		#endregion //VerticalAlignment

		#region WrapText

		/// <summary>
		/// Gets or sets whether to wrap the contents of the cell if the cell is not wide enough to fit the cell contents.
		/// </summary>
		public global::Infragistics.Documents.Excel.ExcelDefaultableBoolean WrapText
		{
			get { return Implementation.WrapText; }
			set { Implementation.WrapText = value; }
		}

		/// <summary>
		/// Returns whether the property should be serialized.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeWrapText()
		{
			return this.WrapText != ExcelDefaultableBoolean.Default;
		}

		/// <summary>
		/// Resets the property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetWrapText()
		{
			this.WrapText = ExcelDefaultableBoolean.Default;
		}

		#endregion //WrapText

		#region Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance.
		/// </summary>
		public virtual void Reset()
		{
			// Resets every settable property through its own ResetX method, so each write reaches
			// the core through the property setter. Font has no setter and is left out. A settable
			// property added later needs its ResetX call added here.
			this.ResetAlignment();
			this.ResetFill();
			this.ResetFormatString();
			this.ResetHidden();
			this.ResetIndent();
			this.ResetLocked();
			this.ResetRotation();
			this.ResetShrinkToFit();
			this.ResetStyle();
			this.ResetVerticalAlignment();
			this.ResetWrapText();
		}

		#endregion // Reset

		#region SetBorders

		/// <summary>
		/// Sets the borders of the cell range.
		/// </summary>
		/// <param name="borders">Identifies what borders to change on the cell range.</param>
		/// <param name="borderColor">Specifies the border color of the borders to set.</param>
		/// <param name="borderStyle">Specifies the border style of the borders to set.</param>
		public void SetBorders( SpreadsheetCellRangeBorders borders, WorkbookColorInfo borderColor, CellBorderLineStyle borderStyle )
		{
			// The enum cast converts by numeric value. Each SpreadsheetCellRangeBorders member
			// must therefore keep the same value as its core counterpart, or a different set of
			// borders is changed. Color and style pass through unchanged.
			this.Implementation.SetBorders( (global::Infragistics.Controls.Grids.Core.SpreadsheetCellRangeBorders)borders, borderColor, borderStyle );
		}

		#endregion //SetBorders

		#endregion //Methods
	}
}
