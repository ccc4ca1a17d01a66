using Infragistics.Win;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// UIElement for drawing the background of the tab area.
	/// </summary>
	/// <seealso cref="TabAreaUIElement"/>
	public class TabAreaBackgroundUIElement : UIElement
	{
		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="TabAreaBackgroundUIElement"/>
		/// </summary>
		/// <param name="parent">Parent of this UIElement</param>
		public TabAreaBackgroundUIElement( UIElement parent ) : base( parent ) { }

		#endregion Constructors	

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

		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			// Spreadsheet is dereferenced without a null check, so this element must only be drawn
			// while it sits under an UltraSpreadsheet control.
			UltraSpreadsheet ss = this.Spreadsheet;
			// The look resolves the background appearance and clears the flags it handled, so
			// nothing more is resolved here.
			ss.SpreadsheetLook.ResolveTabAreaBackgroundAppearance( ref appearance, ref requestedProps );
		}

		#endregion InitAppearance
	}
}
