using Infragistics.Win;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Controls.Grids.Core;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// UIElement providing a grip for dragging in the tab area.
	/// </summary>
	/// <seealso cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet"/>
	public class TabAreaSplitterUIElement : UIElement
	{
		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="TabAreaSplitterUIElement"/>
		/// </summary>
		/// <param name="parent">Parent of this UIElement</param>
		public TabAreaSplitterUIElement( UIElement parent ) : base( parent ) {}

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

		#region BorderStyle

		/// <summary>
		/// Gets the border style for this UIElement.
		/// </summary>
		/// <value><see cref="Infragistics.Win.UIElementBorderStyle.None"/>, the border style for tab area splitter.</value>
		/// <seealso cref="Infragistics.Win.UIElementBorderStyle"/>
		/// <seealso cref="DrawForeground(ref UIElementDrawParams)"/>
		public override UIElementBorderStyle BorderStyle
		{
			get { return UIElementBorderStyle.None; }
		}

		#endregion BorderStyle

		#region DrawBackColor

		/// <summary>
		/// Does nothing. Overridden to prevent the base implementation from filling the background with the current BackColor.
		/// </summary>
		/// <param name="drawParams">Not used.</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
		}

		#endregion DrawBackColor

		#region DrawImageBackground

		/// <summary>
		/// Does nothing. Overridden to prevent the base implementation from drawing the background image.
		/// </summary>
		/// <param name="drawParams">Not used.</param>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
		}

		#endregion DrawImageBackground

		#region DrawForeground

		/// <summary>
		/// Called before the element's foreground is drawn.
		/// </summary>
		/// <param name="drawParams">Parameters for the draw operation</param>
		/// <seealso cref="Infragistics.Win.UIElement.DrawForeground(ref UIElementDrawParams)"/>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			UltraSpreadsheet ss = this.Spreadsheet;
			
			Size cellSize = new Size( 2, 10 );
			Rectangle insideBorders = this.RectInsideBorders;
			Rectangle r = new Rectangle( Point.Empty, cellSize );
			DrawUtility.AdjustHAlign( HAlign.Center, ref r, insideBorders );
			DrawUtility.AdjustVAlign( VAlign.Middle, ref r, insideBorders );

			int left = r.Left;
			// The inclusive bound draws dots at offsets 0, 4 and 8 inside the 10-pixel-high cell,
			// which gives three 2x2 dots.
			for ( int i = r.Top; i <= r.Bottom; i += 4 )
			{
				Rectangle gripRect = new Rectangle( left, i, 2, 2 );
				drawParams.Graphics.FillRectangle( drawParams.TextBrush, gripRect );
			}
		}

		#endregion DrawForeground

		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraSpreadsheet ss = this.Spreadsheet;
			ss.SpreadsheetLook.ResolveTabAreaSplitterAppearance( ref appearance, ref requestedProps );
		}

		#endregion InitAppearance

		#region OnMouseDown

		/// <summary>
		/// Called when the left mouse button is pressed and MouseDown is allowed on this element.
		/// Processed directly instead of using the ISupportInteraction.
		/// </summary>
		/// <param name="e">The sender of this event.</param>
		/// <param name="adjustableArea">True to always pass the element the mouse move event.</param>
		/// <param name="captureMouseForElement">If the element wants to capture the mouse, then it should set this out parameter to itself.</param>
		protected internal override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			if ( this.Enabled && e.Button == MouseButtons.Left )
			{
				SpreadsheetAreaUIElement area = this.SpreadsheetAreaUIElement;
				if ( area != null )
				{
					// The drag start is passed in two forms, relative to the splitter and relative
					// to the spreadsheet area, so the layout manager can keep the grip offset
					// while it drags.
					PointF relativePoint = new PointF( e.X - this.Rect.Left, e.Y - this.Rect.Top );
					area.LayoutManager.StartTabAreaSplitterDrag( relativePoint, area.GetRelativePoint( e ) );
				}
			}

			// The base handler still runs after the drag starts, and its result is returned.
			return base.OnMouseDown( e, adjustableArea, ref captureMouseForElement);
		}

		#endregion OnMouseDown
	}
}
