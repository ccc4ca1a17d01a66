/*
 * Connects a WinForms UIElement to a platform-neutral interaction manager built for a view object
 * of type T. The constructor stores the view and then calls the abstract CreateInteractionManager.
 * Each mouse and capture override wraps the event in a MouseProxy and passes it to the manager
 * before the base handler runs. Only mouse down can skip the base call, and it does so when the
 * manager reports the press as handled. The manager calls back through
 * ISpreadsheetInteractionManagerOwner for focus, bounds, hover state and tooltips, and the cursor
 * it reports is applied when the appearance is resolved.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Win;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
	internal abstract class SpreadsheetLayerContainerUIElement<T> : Infragistics.Controls.Primitives.ElementLayerContainer<T>, ISpreadsheetInteractionManagerOwner
		where T : class, Infragistics.ISupportPropertyChangeNotifications
	{
		#region Member Variables

		/// <summary>
		/// Set on mouse enter and cleared on mouse leave; the manager reads it through IsMouseOver.
		/// </summary>
		private bool _isMouseOver;
		private readonly T _view;
		private readonly SpreadsheetInteractionManager<T> _containerHelper;
		/// <summary>
		/// A new tooltip is created for each ShowToolTip call, and HideToolTip hides only the most
		/// recent one.
		/// </summary>
		private ToolTip tooltip;

		#endregion Member Variables

		#region Constructor

		internal SpreadsheetLayerContainerUIElement(SpreadsheetAreaUIElement parent, T view)
			: base( parent )
		{
			// A null view is rejected before it is stored.
			Infragistics.CoreUtilities.ValidateNotNull(view);
			_view = view;
			// The view must be assigned first, because CreateInteractionManager is a virtual call
			// made from this constructor and subclass implementations read View; the derived
			// constructor body has not run yet at this point.
			_containerHelper = this.CreateInteractionManager();
		}

		#endregion Constructor

		#region CreateInteractionManager

		internal abstract SpreadsheetInteractionManager<T> CreateInteractionManager();

		#endregion CreateInteractionManager

		#region View

		internal T View
		{
			get { return _view; }
		}

		#endregion View

		#region OnCaptureAborted

		protected internal override void OnCaptureAborted()
		{
			_containerHelper.OnLostMouseCapture();
			base.OnCaptureAborted();
		}

		#endregion OnCaptureAborted

		#region OnGotCapture

		internal override void OnGotCapture()
		{
			_containerHelper.OnGotMouseCapture();
			base.OnGotCapture();
		}

		#endregion OnGotCapture

		#region OnMouseDown

		/// <summary>
		/// Called when a mouse button is pressed over this element. Gives the interaction manager the first chance to process it.
		/// </summary>
		/// <param name="e">The mouse event arguments.</param>
		/// <param name="adjustableArea">True to always pass the element the mouse move event.</param>
		/// <param name="captureMouseForElement">If the element wants to capture the mouse, then it should set this out parameter to itself.</param>
		protected internal override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			// A true result means the manager consumed the press, so the base handling, including
			// any capture request through captureMouseForElement, is skipped.
			if (_containerHelper.OnMouseDown(new Infragistics.Controls.Core.MouseProxy(this, e)))
				return true;

			return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
		}

		#endregion OnMouseDown

		#region OnMouseMove

		protected internal override void OnMouseMove(System.Windows.Forms.MouseEventArgs e)
		{
			_containerHelper.OnMouseMove(new Infragistics.Controls.Core.MouseProxy(this, e));
			base.OnMouseMove(e);
		}

		#endregion OnMouseMove

		#region OnMouseUp

		protected internal override bool OnMouseUp(System.Windows.Forms.MouseEventArgs e)
		{
			_containerHelper.OnMouseUp(new Infragistics.Controls.Core.MouseProxy(this, e));
			return base.OnMouseUp(e);
		}

		#endregion OnMouseUp

		#region OnMouseEnter

		protected internal override void OnMouseEnter()
		{
			_isMouseOver = true;

			// Enter and leave carry no mouse event, so the current cursor position is converted to
			// client coordinates and wrapped in a synthetic event with no button for the manager.
			Point clientPoint = this.Control.PointToClient(System.Windows.Forms.Cursor.Position);
			System.Windows.Forms.MouseEventArgs args = new System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, clientPoint.X, clientPoint.Y, 0);
			_containerHelper.OnMouseEnter(new Infragistics.Controls.Core.MouseProxy(this, args));

			base.OnMouseEnter();
		}

		#endregion OnMouseEnter

		#region OnMouseLeave

		protected internal override void OnMouseLeave()
		{
			_isMouseOver = false;

			Point clientPoint = this.Control.PointToClient(System.Windows.Forms.Cursor.Position);
			System.Windows.Forms.MouseEventArgs args = new System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, clientPoint.X, clientPoint.Y, 0);
			_containerHelper.OnMouseLeave(new Infragistics.Controls.Core.MouseProxy(this, args));

			base.OnMouseLeave();
		}

		#endregion OnMouseLeave

		#region InitAppearance

		/// <summary>
		/// Called before drawing to give the element an opportunity to set the appearance.
		/// </summary>
		/// <param name="appearance">The appearance to initialize.</param>
		/// <param name="requestedProps">An array of boolean fields indicating which appearance properties need to be resolved.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// The cursor is filled only when it is requested and not already set, and the request
			// bit is then cleared so it is not resolved again.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.Cursor)
				&& (0 != (requestedProps & AppearancePropFlags.Cursor)))
			{
				SpreadsheetCursor cursor = _containerHelper.Cursor;
				appearance.Cursor = SpreadsheetUtilities.GetCachedCursor(cursor);
				requestedProps &= ~AppearancePropFlags.Cursor;
			}
		}

		#endregion InitAppearance

		#region ISpreadsheetInteractionManagerOwner Members

		void ISpreadsheetInteractionManagerOwner.FocusControlIfNeeded()
		{
			System.Windows.Forms.Control control = this.Control;

			// Focuses the control when no form is active, or when focus is already inside the
			// control; the control is cast to ISpreadsheetView to call Focus.
			if (Utilities.ActiveForm == null || (control != null && control.ContainsFocus))
				((ISpreadsheetView)control).Focus();
		}

		Infragistics.Portable.Rect ISpreadsheetInteractionManagerOwner.GetRelativeSpreadsheetControlBounds()
		{
			System.Windows.Forms.Control control = this.Control;

			if (control != null)
			{
				Rectangle rect = this.Rect;
				// The origin is the negated element offset, so the rectangle describes the whole
				// control in this element's coordinates; for example, an element at (20, 30) in a
				// 400x300 control gives (-20, -30, 400, 300).
				return new Infragistics.Portable.Rect(-rect.X, -rect.Y, control.Width, control.Height);
			}

			return Infragistics.Portable.Rect.Empty;
		}

		Infragistics.Portable.Size ISpreadsheetInteractionManagerOwner.GetLayerContainerSize()
		{
			return new Infragistics.Portable.Size(this.Rect.Width, this.Rect.Height);
		}

		bool ISpreadsheetInteractionManagerOwner.IsMouseOver()
		{
			return _isMouseOver;
		}

		bool ISpreadsheetInteractionManagerOwner.IsToolTipAllowed()
		{
			return true;
		}

		void ISpreadsheetInteractionManagerOwner.OnCursorChanged(SpreadsheetCursor cursor)
		{
		}

		void ISpreadsheetInteractionManagerOwner.ShowToolTip(SpreadsheetToolTipContext spreadsheetToolTipContext)
		{
			// Any tooltip still showing is hidden before it is replaced.
			this.HideToolTip();

			// The context position is relative to this element; adding Rect's offset makes it
			// client-relative, and PointToScreen then gives the screen point that Show needs.
			Point location = SpreadsheetUtilities.GetPoint(spreadsheetToolTipContext.Position);
			location.X += this.Rect.X;
			location.Y += this.Rect.Y;
			location = this.Control.PointToScreen(location);

			UltraControlBase ultraControl = this.Control as UltraControlBase;
			// The app-styling role is passed only when the host is an UltraControlBase; otherwise
			// it is null.
			Infragistics.Win.AppStyling.ComponentRole componentRole = ultraControl != null ? ultraControl.ComponentRole : null;

			this.tooltip = new ToolTip(this.Control, componentRole);
			this.tooltip.InitialDelay = 500;
			this.tooltip.ToolTipText = (string)spreadsheetToolTipContext.ToolTip;
			this.tooltip.ToolTipTitle = spreadsheetToolTipContext.Title;

			try
			{
				// An exception while looking up the owning form is swallowed, so the tooltip is
				// still shown, just without an owner.
				this.tooltip.Owner = this.tooltip.OwningControl.FindForm();
			}
			catch
			{
			}

			this.tooltip.Show(location);
		}

		void ISpreadsheetInteractionManagerOwner.HideToolTip()
		{
			this.HideToolTip();
		}

		#endregion ISpreadsheetInteractionManagerOwner Members

		#region HideToolTip

		/// <summary>
		/// Does nothing until the first tooltip has been shown.
		/// </summary>
		private void HideToolTip()
		{
			if (this.tooltip != null)
				this.tooltip.Hide();
		}

		#endregion HideToolTip
	}
}
