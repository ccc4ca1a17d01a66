using Infragistics.Win;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// Represents the intersection area of the column and row splitters.
	/// </summary>
	/// <seealso cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet"/>
	public class RowColSplitterIntersectionUIElement : RowColSplitterUIElementBase
    {
		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="RowColSplitterIntersectionUIElement"/>
		/// </summary>
		/// <param name="parent">Parent of this UIElement</param>
		public RowColSplitterIntersectionUIElement( SpreadsheetAreaUIElement parent )
			: base( parent ) {}

		#endregion Constructor
        
		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraSpreadsheet ss = this.Spreadsheet;
			// The enabled state is passed so the look can choose a disabled appearance.
			ss.SpreadsheetLook.ResolveSplitterIntersectionAppearance( ref appearance, ref requestedProps, this.Enabled );
		}

		#endregion InitAppearance

		#region SplitterType

		internal override Infragistics.Controls.Grids.Core.PaneSplitterType SplitterType
		{
			get
			{
				return Infragistics.Controls.Grids.Core.PaneSplitterType.SplitterIntersection;
			}
		}

		#endregion
	}
}
