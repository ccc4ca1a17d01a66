using Infragistics.Win;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	/// <summary>
	/// Provides the ability to represent row and column splitters.
	/// </summary>
	public abstract class RowColSplitterUIElementBase : UIElement
	{
		#region SplitterType

		internal abstract Infragistics.Controls.Grids.Core.PaneSplitterType SplitterType { get; }

		#endregion

		#region Constructor

		internal RowColSplitterUIElementBase( SpreadsheetAreaUIElement parent ) : base( parent ) { }

		#endregion Constructor

		#region OnCaptureAborted

		protected internal override void OnCaptureAborted()
		{
			SpreadsheetAreaUIElement area = this.SpreadsheetAreaUIElement;
			if ( area != null )
			{
				// Lets the layout manager end or cancel a splitter drag when the capture is lost,
				// so the drag is not left half finished.
				area.LayoutManager.OnSplitterLostCapture();
			}
		}

		#endregion OnCaptureAborted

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
			if ( this.Enabled )
			{
				SpreadsheetAreaUIElement area = this.SpreadsheetAreaUIElement;
				if ( area != null )
				{
					// The point is converted to the parent's coordinates, which is the frame the
					// layout manager uses for splitter positions.
					Point p = SpreadsheetUtilities.GetRelativePoint( this, this.Parent, e.Location );
					PointF originalPoint = new PointF( p.X, p.Y );

					// If the layout manager takes the press, the base handling is skipped.
					if ( area.LayoutManager.OnSplitterMouseDown( this.SplitterType, new Infragistics.Controls.Core.MouseProxy( this, e ), originalPoint ) )
						return true;
				}
			}

			return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
		}

		#endregion OnMouseDown

		#region OnMouseMove

		/// <summary>
		/// Called when the mouse moves over the element.
		/// </summary>
		/// <param name="e">The sender of this event.</param>
		protected internal override void OnMouseMove( MouseEventArgs e )
		{
			SpreadsheetAreaUIElement area = this.SpreadsheetAreaUIElement;
			if (area != null)
			{
				// Moves are forwarded even when disabled, so the layout manager can update a drag
				// that is already in progress.
				area.LayoutManager.OnSplitterMouseMove(new Infragistics.Controls.Core.MouseProxy(this, e));
			}

			base.OnMouseMove( e );
		}

		#endregion OnMouseMove

		#region OnMouseUp

		/// <summary>
		/// Processes a mouse up event for this element by notifying the layout manager.
		/// </summary>
		/// <param name="e">The Mouse event.</param>
		/// <returns></returns>
		protected internal override bool OnMouseUp( System.Windows.Forms.MouseEventArgs e )
		{
			SpreadsheetAreaUIElement area = this.SpreadsheetAreaUIElement;
			if (area != null)
			{
				area.LayoutManager.OnSplitterMouseUp(new Infragistics.Controls.Core.MouseProxy(this, e));
			}

			return base.OnMouseUp( e );
		}

		#endregion OnMouseUp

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
	}
}
