/*
 * Connects the shared edit-mode font logic to the Windows Forms spreadsheet control. Each setter
 * forwards one font attribute to the control's matching method for the selected text, and
 * GetCurrentFontInfo fills font info from the control. The control is reached through the cell
 * edit manager given to the base constructor, cast back to its Windows Forms type.
 * SetFontFormatting copies a whole source font by calling the setters in turn.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using Infragistics.Win.FormattedLinkLabel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	internal class WfEditModeWorkbookFont : EditModeWorkbookFont<FormattedLinkEditor >
	{
		internal WfEditModeWorkbookFont( WfSpreadsheetCellEditManager cellEditManager )
			: base( cellEditManager )
		{
		}

		#region SetFontFormatting
		public override void SetFontFormatting( IWorkbookFont source )
		{
			// Bold, italic and strikeout are tri-state in the source, and only
			// ExcelDefaultableBoolean.True becomes true, so a False or defaulted value turns the
			// style off on the selected text.
			this.SetBold( ExcelDefaultableBoolean.True == source.Bold );
			this.SetItalic( ExcelDefaultableBoolean.True == source.Italic );
			this.SetStrikeout( ExcelDefaultableBoolean.True == source.Strikeout );
			this.SetUnderlineStyle( source.UnderlineStyle );
			this.SetColorInfo( source.ColorInfo );
			this.SetHeight( source.Height );
			this.SetName( source.Name );
			this.SetSuperscriptSubscriptStyle( source.SuperscriptSubscriptStyle );
		}
		#endregion //SetFontFormatting	

		#region GetCurrentFontInfo
		protected override void GetCurrentFontInfo( EditModeWorkbookFontInfo fontInfo )
		{
			this.SpreadSheetControl.GetEditModeWorkbookFontInfo( fontInfo, true );
		}
		#endregion //GetCurrentFontInfo	

		#region SetBold
		protected override void SetBold( bool value )
		{
			this.SpreadSheetControl.SetSelectedTextBold( value );
		}
		#endregion //SetBold	

		#region SetColorInfo
		protected override void SetColorInfo( WorkbookColorInfo value )
		{
			this.SpreadSheetControl.SetSelectedTextColorInfo( value );
		}
		#endregion //SetColorInfo

		#region SetHeight
		protected override void SetHeight( int value )
		{
			this.SpreadSheetControl.SetSelectedTextFontSize( value );
		}
		#endregion //SetHeight

		#region SetItalic
		protected override void SetItalic( bool value )
		{
			this.SpreadSheetControl.SetSelectedTextItalic( value );
		}
		#endregion //SetItalic

		#region SetName
		protected override void SetName( string value )
		{
			// A null or empty name is replaced by DefaultFontName before it reaches the control.
			// For example, SetFontFormatting passes the name of a source font that has none
			// straight through to here.
			if ( string.IsNullOrEmpty( value ) )
				value = DefaultFontName;

			this.SpreadSheetControl.SetSelectedTextFontFamily( value );
		}
		#endregion //SetName

		#region SetStrikeout
		protected override void SetStrikeout( bool value )
		{
			this.SpreadSheetControl.SetSelectedTextStrikeout( value );
		}
		#endregion //SetStrikeout	

		#region SetSuperscriptSubscriptStyle
		protected override void SetSuperscriptSubscriptStyle( FontSuperscriptSubscriptStyle value )
		{
			this.SpreadSheetControl.SetSelectedTextSuperscriptSubscriptStyle( value );
		}
		#endregion //SetSuperscriptSubscriptStyle

		#region SetUnderlineStyle
		protected override void SetUnderlineStyle( FontUnderlineStyle value )
		{
			this.SpreadSheetControl.SetSelectedTextUnderline( value );
		}
		#endregion //SetUnderlineStyle	
        
		#region Private Properties

		#region CellEditManager
		protected WfSpreadsheetCellEditManager CellEditManager
		{
			// The cast expects the manager that was passed to the constructor, which is typed
			// WfSpreadsheetCellEditManager. Any other type held by the base would throw
			// InvalidCastException.
			get { return (WfSpreadsheetCellEditManager)this.EditorCellEditManager; }
		} 
		#endregion //CellEditManager

		#region SpreadSheetControl
		private UltraSpreadsheet SpreadSheetControl
		{
			get { return this.CellEditManager.Control; }
		}
		#endregion //SpreadSheetControl
    
		#endregion //Private Properties
	}
}
