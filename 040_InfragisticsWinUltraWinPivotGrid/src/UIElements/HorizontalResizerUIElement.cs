using System;
using Infragistics.Shared;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid.Internal;

using AxisType = Infragistics.Olap.AxisType;
using PivotGridUtilities = Infragistics.Win.UltraWinPivotGrid.Internal.PivotGridUtilities;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
	#region HorizontalResizerUIElement class

	/// <summary>
	/// Allow users to resize the row header area.
	/// </summary>
	public class HorizontalResizerUIElement : AdjustableUIElement
	{
		/// <summary>
		/// Width, in pixels, of the strip the resizer occupies.
		/// </summary>
		internal const int WIDTH = 5;

		private IHorizontalResizer resizer;

		/// <summary>
		/// Location of the mouse-down that began a possible drag. It stays set until the mouse
		/// moves, is released or double-clicks, so a press with no movement raises no resizing
		/// notification.
		/// </summary>
		private Point? adjustmentPending;

		#region IHorizontalResizer interface

		/// <summary>
		/// Interface to listen to resizing events
		/// </summary>
		public interface IHorizontalResizer
		{
			/// <summary>
			/// Returns the initial width of the column that its being resized.
			/// </summary>
			int InitialWidth { get; }

			/// <summary>
			/// Returns the minimum width of the column that its being resized.
			/// </summary>
			int MinimumWidth { get; }

			/// <summary>
			/// Called when the drag operation is complete.
			/// </summary>
			void OnResizeComplete(int width);

			/// <summary>
			/// Return true to continue moving the columns.
			/// </summary>
			/// <returns></returns>
			bool OnResizing();

			/// <summary>
			/// Returns true if resizing is allowed
			/// </summary>
			bool CanResize { get; }

			/// <summary>
			/// Returns true if autosizing is allowed
			/// </summary>
			bool CanAutoSize { get; }

			/// <summary>
			/// Called when the resizer has been double clicked
			/// </summary>
			void OnDoubleClick();
		}
		#endregion //IHorizontalResizer interface

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="HorizontalResizerUIElement"/>.
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="resizer">The object responsible for the resizing</param>
		public HorizontalResizerUIElement(UIElement parent, IHorizontalResizer resizer)
			: base(parent, true, false)
		{
			// The constructor passes (parent, true, false) to the base and takes the resizer
			// through Initialize, so a recycled element can be re-bound to another resizer the
			// same way.
			this.Initialize(resizer);
		}
		#endregion //Constructor

		#region Initialize

		/// <summary>
		/// Initializes the data
		/// </summary>
		/// <param name="resizer">The object responsible for the resizing</param>
		public void Initialize(IHorizontalResizer resizer)
		{
			this.resizer = resizer;
		}
		#endregion //Initialize

		#region DrawXyz

		/// <summary>
		/// Draws the borders of the element
		/// </summary>
		/// <param name="drawParams">Parameter object that contains information about the draw request</param>
		protected override void DrawBorders(ref UIElementDrawParams drawParams) { }

		/// <summary>
		/// Actual implementation of BackColor drawing
		/// </summary>
		/// <param name="drawParams">Parameter object that contains information about the draw request</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams) { }

		/// <summary>
		/// Draws the background image
		/// </summary>
		/// <param name="drawParams">Parameter object that contains information about the draw request</param>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams) { }

		/// <summary>
		/// Draws the foreground elements of the UIElement, e.g. header arrows.
		/// </summary>
		/// <param name="drawParams">Parameter object that contains information about the draw request</param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams) { }
		#endregion //DrawXyz

		#region Base class overrides

		#region SupportsLeftRightAdjustmentsFromPoint

		/// <summary>
		/// Determines if this instance supports left/right adjustments.
		/// </summary>
		/// <param name="point">The point.</param>
		/// <returns>
		/// 	<c>true</c> if the specified point supports left/right adjustments; otherwise, <c>false</c>.
		/// </returns>
		public override bool SupportsLeftRightAdjustmentsFromPoint(Point point)
		{
			// Only left/right dragging is offered, and only while the point lies inside this
			// element's bounds.
			return this.Rect.Contains(point);
		}
		#endregion //SupportsLeftRightAdjustmentsFromPoint

		#region SupportsUpDownAdjustmentsFromPoint

		/// <summary>
		/// Determines if this instance supports up/down adjustments.
		/// </summary>
		/// <param name="point">The point.</param>
		/// <returns>
		/// 	<c>true</c> if the specified point supports up/down adjustments; otherwise, <c>false</c>.
		/// </returns>
		public override bool SupportsUpDownAdjustmentsFromPoint(Point point)
		{
			return false;
		}
		#endregion //SupportsUpDownAdjustmentsFromPoint

		#region ApplyAdjustment

		/// <summary>
		/// Tell the UIElement to apply its adjustment.
		/// </summary>
		/// <param name="delta">The delta specifjed point.</param>
		public override void ApplyAdjustment(Point delta)
		{
			// A zero delta or a missing resizer leaves the width as it was and raises no
			// completion notification.
			if (delta.X == 0 || this.resizer == null)
				return;

			int width = this.resizer.InitialWidth;
			int minWidth = this.resizer.MinimumWidth;

			// The new width is the starting width plus the drag distance, clamped to the minimum.
			// For example, 80 + (-75) = 5 becomes 10 when the minimum is 10.
			int newWidth = width + delta.X;
			newWidth = Math.Max(minWidth, newWidth);

			this.resizer.OnResizeComplete(newWidth);
		}
		#endregion //ApplyAdjustment

		#region GetAdjustmentRange

		/// <summary>
		/// Returns the adjustment range
		/// </summary>
		/// <param name="point">The interception point.</param>
		/// <param name="range">The adjustment range.</param>
		public override void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
		{
			// The range is zeroed first so that every early return still hands back a valid out
			// value.
			range = new UIElementAdjustmentRangeParams();

			// return if we don't have a resize handler
			if (this.resizer == null)
				return;

			// we need a PivotGrid to do this calculation
			UltraPivotGrid pivotGrid = this.Control as UltraPivotGrid;

			if (null == pivotGrid)
				return;

			Rectangle clientRect = pivotGrid.ClientRectangle;
			// The desktop work area around the grid's screen rectangle limits how far right the
			// drag bar may travel.
			Rectangle clientRectScreen = UIElement.GetDeskTopWorkArea(pivotGrid.RectangleToScreen(clientRect));

			Rectangle rect = this.Rect;
			Rectangle screenRect = pivotGrid.RectangleToScreen(rect);

			int width = this.resizer.InitialWidth;
			int minWidth = this.resizer.MinimumWidth;

			// make sure MaxDeltaRight >= MaxDeltaLeft*-1 with the assumption that
			// rectangles are integer based and w = right - left
			range.leftRightAdjustmentBar = new Rectangle(point.X, clientRect.Top, 1, clientRect.Height);
			// Left travel is negative and stops at the minimum width. For example, width 80 with
			// minimum 10 gives -70.
			range.maxDeltaLeft = (width - minWidth) * -1;
			// Right travel ends where the work area ends. For example, a resizer right edge at 400
			// on screen with the area ending at 1000 gives 600.
			range.maxDeltaRight = clientRectScreen.Right - screenRect.Right;
		}
		#endregion //GetAdjustmentRange

		#region CanStartAdjustment
		/// <summary>
		/// Checks to see whether the adjustment is possible. return false to ignore
		/// the pending adjustment.
		/// </summary>
		/// <param name="e">Mouse event args.</param>
		protected override bool CanStartAdjustment(MouseEventArgs e)
		{
			if (this.resizer != null && this.resizer.CanResize)
			{
				// The press point is recorded so that OnMouseMove can tell a real drag from a
				// stationary press that may become a double click.
				this.adjustmentPending = e.Location;

				return true;
			}

			return false;
		}
		#endregion //CanStartAdjustment

		#region OnMouseUp

		/// <summary>
		/// Called when the mouse is up.
		/// </summary>
		/// <param name="e">Mouse event arguments</param>
		protected override bool OnMouseUp(MouseEventArgs e)
		{
			// Releasing the mouse always drops the pending state, so the next press starts afresh.
			this.adjustmentPending = null;
			return base.OnMouseUp(e);
		}
		#endregion //OnMouseUp

		#region OnMouseMove

		/// <summary>
		/// Called when the mouse is being moved and the mouse is down.
		/// </summary>
		/// <param name="e">MouseEventArgs</param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			// if this is pending because this is not a double click
			// and the user just moved the mouse. Be sure to cancel it.
			if (null != this.adjustmentPending)
			{
				// The first movement away from the press point clears the pending state, so
				// OnResizing is asked once per drag. If it returns false, capture ends and the
				// drag is cancelled.
				if (this.adjustmentPending.Value.X != e.Location.X ||
					this.adjustmentPending.Value.Y != e.Location.Y)
				{
					this.adjustmentPending = null;

					if (this.resizer != null && !this.resizer.OnResizing())
						this.ControlElement.TerminateCapture();
				}
			}

			base.OnMouseMove(e);
		}
		#endregion //OnMouseMove

		#region OnDoubleClick

		/// <summary>
		/// Notifies the element of the double click.
		/// </summary>
		/// <param name="adjustableArea">True if the area intercepted is considered an adjustable area.</param>
		protected override void OnDoubleClick(bool adjustableArea)
		{
			// A double click clears the pending state, so no resizing notification follows the
			// second press.
			this.adjustmentPending = null;

			UltraPivotGrid pivotGrid = this.Control as UltraPivotGrid;

			// Auto-fit is ignored while the grid UI is locked.
			if (null == pivotGrid || pivotGrid.IsUILocked)
				return;

			if (this.resizer != null && this.resizer.CanAutoSize)
				this.resizer.OnDoubleClick();
		}
		#endregion //OnDoubleClick

		#region GetAdjustableCursor

		/// <summary>
		/// Returns the cursor for the current position
		/// </summary>
		/// <param name="point">Point</param>
		public override Cursor GetAdjustableCursor(Point point)
		{
			// The cursor differs when auto-sizing is allowed, so users can tell that a double
			// click will auto-fit.
			if (this.resizer != null && this.resizer.CanAutoSize)
				return Cursors.VSplit;
			else
				return Cursors.SizeWE;
		}
		#endregion //GetAdjustableCursor

		#endregion //Base class overrides
	}
	#endregion //HorizontalResizerUIElement class
}
