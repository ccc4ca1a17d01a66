using System;
using Infragistics.Portable.Text.Internal;
using Infragistics.Win;
using System.Drawing.Drawing2D;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// UIElement representing buttons in tab area.
	/// </summary>
	public class TabAreaButtonUIElement : ScrollButtonUIElement
	{
		#region Member Variables

		private TabAreaButtonType tabAreaButtonType;

		#endregion Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="TabAreaButtonUIElement"/>
		/// </summary>
		/// <param name="parent">Parent of this UIElement</param>
		/// <param name="tabAreaButtonType">Type of tab area button that this UIElement represents</param>
		public TabAreaButtonUIElement( TabAreaUIElement parent, TabAreaButtonType tabAreaButtonType )
			: base( parent, ScrollButton.Left )
		{
			this.tabAreaButtonType = tabAreaButtonType;
			// The button type is also the primary context, so code that looks up elements by
			// context can find a button by its TabAreaButtonType value.
			this.PrimaryContext = tabAreaButtonType;

			// For the increment buttons the autoscroll isn't appropriate since we drive the timer 
			// according to the behavior expectation.
			//
			switch(this.tabAreaButtonType)
			{
				// The activate and add buttons run one command per click, so auto-repeat is off;
				// the control drives the timer for the two scroll buttons, so it is off for them too.
				case TabAreaButtonType.ActivatePreviousOutOfView:
				case TabAreaButtonType.ActivateNextOutOfView:
				case TabAreaButtonType.AddSheet:
					this.AutoScrollEnabled = false;
					break;

				case TabAreaButtonType.ScrollPrevious:
				case TabAreaButtonType.ScrollNext:
					this.AutoScrollEnabled = false;
					break;

				default:
					this.AutoScrollEnabled = false;
					break;
			}
		}

		#endregion Constructor

		#region Spreadsheet

		internal UltraSpreadsheet Spreadsheet
		{
			get { return SpreadsheetUtilities.GetSpreadsheet( this ); }
		}

		#endregion Spreadsheet

		#region SpreadsheetResourceId

		private Infragistics.Controls.Grids.Core.SpreadsheetResourceId SpreadsheetResourceId
		{
			get
			{
				switch ( this.TabAreaButtonType )
				{
					case TabAreaButtonType.ScrollPrevious:
					case TabAreaButtonType.ScrollNext:
					case TabAreaButtonType.ActivatePreviousOutOfView:
					case TabAreaButtonType.ActivateNextOutOfView:
						// Disabled wins over hot-tracking, so a disabled button never shows the
						// hot-track color even when the mouse is over it.
						if ( !this.Enabled )
							return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.TabScrollButtonDisabledForeground;
						if ( this.IsMouseDown || this.IsMouseOver )
							return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.TabScrollButtonHotTrackForeground;
						return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.TabScrollButtonForeground;
					case TabAreaButtonType.AddSheet:
						if ( !this.Enabled )
							return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.AddSheetButtonDisabledForeground;
						if ( this.IsMouseDown || this.IsMouseOver )
							return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.AddSheetButtonHotTrackForeground;
						return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.AddSheetButtonForeground;
					default:
						return Infragistics.Controls.Grids.Core.SpreadsheetResourceId.TabScrollButtonForeground;
				}
			}
		}

		#endregion SpreadsheetResourceId

		#region TabAreaButtonType

		/// <summary>
		/// Gets the type of tab area button that this UIElement represents.
		/// </summary>
		/// <value>Type of tab area button.</value>
		/// <seealso cref="Infragistics.Win.UltraWinSpreadsheet.TabAreaButtonType"/>
		public TabAreaButtonType TabAreaButtonType
		{
			get { return tabAreaButtonType; }
		}

		#endregion TabAreaButtonType

		#region BorderStyle

		/// <summary>
		/// Gets the border style for this UIElement.
		/// </summary>
		/// <value><see cref="Infragistics.Win.UIElementBorderStyle.None"/>, the border style for tab area buttons.</value>
		/// <seealso cref="Infragistics.Win.UIElementBorderStyle"/>
		/// <seealso cref="Infragistics.Win.UltraWinSpreadsheet.UIElements.TabAreaButtonUIElement.ButtonStyle"/>
		public override UIElementBorderStyle BorderStyle
		{
			get { return UIElementBorderStyle.None; }
			set { base.BorderStyle = value; }
		}

		#endregion BorderStyle

		#region ButtonStyle

		/// <summary>
		/// Return <see cref="Infragistics.Win.UIElementButtonStyle.Borderless"/>, the button style for the tab area buttons.
		/// </summary>
		/// <seealso cref="Infragistics.Win.UIElementButtonStyle"/>
		public override UIElementButtonStyle ButtonStyle
		{
			get { return UIElementButtonStyle.Borderless; }
		}

		#endregion ButtonStyle

		#region ButtonClick

		/// <summary>
		/// Processes a mouse click by firing the <see cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet.PerformButtonClick"/> method.
		/// </summary>
		protected override bool ButtonClick()
		{
			// The spreadsheet runs the command for this button type before the base click
			// handling.
			this.Spreadsheet.PerformButtonClick( this.TabAreaButtonType );
			return base.ButtonClick();
		}

		#endregion ButtonClick

		#region DrawForeground

		/// <summary>
		/// Called before the element's foreground is drawn.
		/// </summary>
		/// <param name="drawParams">Parameters for the draw operation</param>
		/// <seealso cref="Infragistics.Win.UIElement.DrawForeground(ref UIElementDrawParams)"/>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			UltraSpreadsheet ss = this.Spreadsheet;
			
			GraphicsPath path = null;
			Rectangle r;
			
			// The arrow triangles are 9 by 9 pixels, placed 4 pixels below the top of the button
			// and centered horizontally.
			const int ARROW_LENGTH = 4;
			const int ARROW_HEIGHT = 9;

			const int DELTA = 15;

			switch ( this.TabAreaButtonType )
			{
				case TabAreaButtonType.ActivatePreviousOutOfView:
				case TabAreaButtonType.ActivateNextOutOfView:
					// When disabled, the out-of-view buttons draw nothing, not even a greyed
					// glyph.
					if ( !this.Enabled )
						return;
					// Three 2x2 dots 4 pixels apart, placed 15 pixels below the top; for example,
					// starting at x = 10 they fill x = 10, 14 and 18, which spans the 10-pixel
					// centered width.
					r = new Rectangle( this.Rect.Left, this.Rect.Top + DELTA, 10, 2 );
					DrawUtility.AdjustHAlign( HAlign.Center, ref r, this.Rect );
					for (int i = 0; i < 3; i++)
					{
						Rectangle tr = r;
						tr.Width = 2;
						tr.X = r.X + (i * 4);
						drawParams.Graphics.FillRectangle( drawParams.TextBrush, tr );
					}
					break;
				case TabAreaButtonType.AddSheet:
					r = new Rectangle( this.Rect.Left, this.Rect.Top, 16, 16 );
					DrawUtility.AdjustHAlign( HAlign.Center, ref r, this.Rect );
					DrawUtility.AdjustVAlign( VAlign.Middle, ref r, this.Rect );
					Rectangle r2 = r;
					// Each side shrinks by one so the circle's stroke stays inside the 16x16 box.
					r2.Width--;
					r2.Height--;
					// The smoothing mode is put back in finally because the Graphics is shared
					// with the elements drawn after this one.
					SmoothingMode smoothSaved = drawParams.Graphics.SmoothingMode;
					try
					{
						drawParams.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
						Pen borderPen = drawParams.GetPen( DrawCache.PenType.Border, drawParams.AppearanceData.ForeColor );
						drawParams.Graphics.DrawEllipse( borderPen, r2 );
					}
					finally
					{
						drawParams.Graphics.SmoothingMode = smoothSaved;
					}
					Rectangle plusRect = r;
					plusRect.Width = 8;
					plusRect.Height = 8;
					DrawUtility.AdjustHAlign( HAlign.Center, ref plusRect, r );
					DrawUtility.AdjustVAlign( VAlign.Middle, ref plusRect, r );
					
					Rectangle vLine = plusRect;
					vLine.Width = 2;
					DrawUtility.AdjustHAlign( HAlign.Center, ref vLine, plusRect );
					drawParams.Graphics.FillRectangle( drawParams.TextBrush, vLine );

					Rectangle hLine = plusRect;
					hLine.Height = 2;
					DrawUtility.AdjustVAlign( VAlign.Middle, ref hLine, plusRect );
					Rectangle hLine2 = hLine;
					// The horizontal bar is drawn as two 3-pixel pieces with a 2-pixel gap, so
					// together they span 8 pixels and leave the middle for the vertical bar.
					hLine2.Width = 3;
					drawParams.Graphics.FillRectangle( drawParams.TextBrush, hLine2 );
					Rectangle hLine3 = hLine2;
					hLine3.X += hLine3.Width + 2;
					drawParams.Graphics.FillRectangle( drawParams.TextBrush, hLine3 );
					
					break;
				case TabAreaButtonType.ScrollNext:
					r = new Rectangle( this.Rect.Left, this.Rect.Top + ARROW_LENGTH, ARROW_HEIGHT, ARROW_HEIGHT );
					DrawUtility.AdjustHAlign( HAlign.Center, ref r, this.Rect );
					using ( path = new GraphicsPath() )
					{
						Point p0 = new Point( r.Left, r.Top );
						Point p1 = new Point( r.Left, r.Bottom );
						Point p2 = new Point( r.Right, r.Top + (r.Height / 2) );
						path.AddLine( p0, p1 );
						path.AddLine( p1, p2 );
						path.AddLine( p2, p0 );
						drawParams.Graphics.FillPath( drawParams.TextBrush, path );
					}

					break;
				case TabAreaButtonType.ScrollPrevious:
					r = new Rectangle( this.Rect.Left, this.Rect.Top + ARROW_LENGTH, ARROW_HEIGHT, ARROW_HEIGHT );
					DrawUtility.AdjustHAlign( HAlign.Center, ref r, this.Rect );
					using ( path = new GraphicsPath() )
					{
						Point p0 = new Point( r.Right, r.Top );
						Point p1 = new Point( r.Right, r.Bottom );
						Point p2 = new Point( r.Left, r.Top + (r.Height / 2) );
						path.AddLine( p0, p1 );
						path.AddLine( p1, p2 );
						path.AddLine( p2, p0 );
						drawParams.Graphics.FillPath( drawParams.TextBrush, path );
					}

					break;
			}
		}

		#endregion DrawForeground

		#region DrawBackColor

		/// <summary>
		/// Does nothing. Overridden to prevent the base implementation from filling the background with the current BackColor.
		/// </summary>
		/// <param name="drawParams">Not used.</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
		}

		#endregion DrawBackColor

		#region DrawTheme

		/// <summary>
		/// Called when the element is about to be drawn
		/// </summary>
		/// <param name="drawParams">Parameters for the draw operation.</param>
		/// <returns>Always <c>false</c>. VS themes will not be used for <see cref="Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet"/> tab area buttons since the <see cref="ButtonStyle"/> is not a standard windows button style and does not support <see cref="Infragistics.Win.UIElement.DrawTheme"/>.</returns>
		/// <seealso cref="Infragistics.Win.UIElementButtonStyle"/>
		protected override bool DrawTheme( ref UIElementDrawParams drawParams )
		{
			// Returning false makes the base always fall back to the custom drawing below.
			return false;
		}

		#endregion DrawTheme

		#region Enabled

		/// <summary>
		/// Gets or sets a value indicating whether the element is enabled.
		/// </summary>
		/// <value><c>true</c> if this UIElement is enabled; otherwise <c>false</c>.</value>
		public override bool Enabled
		{
			get
			{
				// The base flag can only disable; when it is true, the button is enabled only if
				// the mapped command can currently execute.
				if ( base.Enabled == false )
					return false;

				UltraSpreadsheetAction? action = SpreadsheetUtilities.GetSpreadsheetAction( this.tabAreaButtonType );

				UltraSpreadsheet ss = this.Spreadsheet;

				// A button type with no mapped action, or a missing spreadsheet, makes the button
				// report disabled.
				return ss != null && action != null && ss.Implementation.CanExecuteCommand( ( Infragistics.Controls.Grids.Core.SpreadsheetCommandType ) action.Value, null, true );
			}
			set
			{
				base.Enabled = value;
			}
		}

		#endregion Enabled	
	
		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraSpreadsheet ss = this.Spreadsheet;

			if ( ss != null )
			{
				States state = States.None;

				if ( this.IsMouseOver || this.IsMouseDown )
					state |= States.HotTracking;

				// Only the foreground color is resolved here as this is what the tab area buttons
				// actually use to paint. The background color needs to be set by whoever is using
				// the tab area buttons.
				// 
				
				if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) 
					&& (0 != (requestedProps & AppearancePropFlags.ForeColor) ) )
				{
					// The resource id depends on Enabled and the mouse state, so the color is
					// resolved again each time the appearance is requested.
					appearance.ForeColor = ss.SpreadsheetLook.GetResolvedColor( this.SpreadsheetResourceId, false );
					// Clearing the flag stops later resolution steps from overwriting this color.
					requestedProps &= ~AppearancePropFlags.ForeColor;
				}
			}
		}

		#endregion InitAppearance

		#region OnMouseEnter

		/// <summary>
		/// Called when the mouse enters the bounding rectangle of the element and MouseEnter is allowed on this element.
		/// </summary>
		protected internal override void OnMouseEnter()
		{
			base.OnMouseEnter();

			// Hot-tracking changes the foreground color, so the button has to repaint when the
			// mouse enters.
			this.Invalidate();
		}

		#endregion OnMouseEnter

		#region OnMouseLeave

		/// <summary>
		/// Called when the mouse leaves the bounding rectangle of the element and MouseEnter is allowed on this element.
		/// </summary>
		protected internal override void OnMouseLeave()
		{
			base.OnMouseLeave();

			// Repaints so the hot-track color is removed.
			this.Invalidate();
		}

		#endregion OnMouseLeave
	}
}
