/*
 * Holds the result of a spreadsheet text measurement: an unzoomed size together with the cell
 * format and the measured content. The content is either a plain string or a parsed formatted-text
 * value, depending on which constructor the render cache used.
 */
using System.Drawing;
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using Infragistics.Shared;
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	internal class WfSpreadsheetText : SpreadsheetText
	{
		#region Member Variables

		private double _height;
		private double _width;
		internal readonly WorksheetCellFormatData Format;
		internal readonly object Value;
		/// <summary>
		/// Neither constructor sets this field, so it starts as null.
		/// </summary>
		internal ParsedFormattedTextValue CachedShrinkToFitParsedFormattedTextValue; 

		#endregion // Member Variables

		public WfSpreadsheetText(Size textSize, WorksheetCellFormatData format, string text)
		{
			this._height = textSize.Height;
			// The integer pixel size from measurement is stored as doubles for the base class's
			// Width and Height.
			this._width = textSize.Width;

			this.Format			= format;
			this.Value			= text;
		}

		public WfSpreadsheetText(Size textSize, WorksheetCellFormatData format, ParsedFormattedTextValue formattedValue)
		{
			this._height = textSize.Height;
			this._width = textSize.Width;

			Format = format;
			Value = formattedValue;
		}

		#region Base Overrides

		#region Height

		public override double Height 
		{ 
			get { return _height; }
		}

		#endregion // Height

		#region Width

		public override double Width
		{
			get { return _width; }
		}

		#endregion // Width

		#endregion // Base Overrides
	}
}
