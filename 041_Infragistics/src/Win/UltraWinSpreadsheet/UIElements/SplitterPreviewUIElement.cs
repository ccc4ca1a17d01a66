using Infragistics.Win;
using Infragistics.Controls.Grids.Core;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// UIElement representing the preview of a row or column splitter.
	/// </summary>
	public class SplitterPreviewUIElement : UIElement
	{
		#region Member Variables

		private bool isRow;

		#endregion Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="SplitterPreviewUIElement"/>
		/// </summary>
		/// <param name="parent">Parent of this UIElement</param>
		/// <param name="isRow"><c>True</c>Row/<c>False</c>Column</param>
		public SplitterPreviewUIElement( UIElement parent, bool isRow )
			: base( parent )
		{
			this.isRow = isRow;
		}

		#endregion Constructor

		#region Spreadsheet

		internal UltraSpreadsheet Spreadsheet
		{
			get { return SpreadsheetUtilities.GetSpreadsheet( this ); }
		}

		#endregion Spreadsheet

		#region SpreadsheetAreaUIElement

		internal SpreadsheetAreaUIElement SpreadsheetAreaUIElement
		{
			get
			{
				return GetAncestor( typeof( SpreadsheetAreaUIElement ) ) as SpreadsheetAreaUIElement;
			}
		}

		#endregion SpreadsheetAreaUIElement

		#region IsRow

		/// <summary>
		/// Gets a value indicating whether this UIElement instance is for row splitter preview or column splitter preview.
		/// </summary>
		/// <value>if <c>true</c>, this is a row preview UIElement; otherwise this is a column preview UIElement.</value>
		/// <seealso cref="Infragistics.Win.UltraWinSpreadsheet.UIElements.RowColSplitterUIElement.IsRow"/>
		public bool IsRow
		{
			get { return isRow; }
		}

		#endregion IsRow

		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraSpreadsheet ss = this.Spreadsheet;
			// Preview appearance is the same for row and column previews; IsRow does not affect
			// it.
			ss.SpreadsheetLook.ResolveSplitterPreviewAppearance( ref appearance, ref requestedProps );
		}

		#endregion InitAppearance
	}
}
