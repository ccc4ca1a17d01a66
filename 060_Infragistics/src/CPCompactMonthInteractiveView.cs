/*
 * Relays pointer events to callbacks supplied at construction: each override first lets the base
 * class handle the event, then passes the same coordinates to the matching callback. The
 * pointer-down and pointer-up callbacks may be null and are then skipped, and the base result is
 * returned unchanged either way.
 */
using System;
using System.Windows;

namespace Infragistics
{
	public class CPCompactMonthInteractiveView : CPInteractionView
	{
		PointExecutionBlock _click;
		PointExecutionBlock _move;
		PointExecutionBlock _pointerDown;
		PointExecutionBlock _pointerUp;


		/// <summary>
		/// mouseMove becomes the move callback, which runs only for moves while the pointer is not
		/// down.
		/// </summary>
		public CPCompactMonthInteractiveView(String contextId, PointExecutionBlock click, PointExecutionBlock mouseMove, PointExecutionBlock pointerDown, PointExecutionBlock pointerUp) : base(contextId)
		{
			_click = click;
			_move = mouseMove;
			_pointerDown = pointerDown;
			_pointerUp = pointerUp;
		}

		protected override void HandleClick(double x, double y)
		{
			base.HandleClick(x, y);
			_click(x, y);
		}

		protected override void HandleMouseMoveWhileNotDown(double x, double y)
		{
			base.HandleMouseMoveWhileNotDown(x, y);
			_move(x, y);
		}

		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			bool handled = base.HandlePointerDown(x, y, quietly);
			if(_pointerDown != null)
			{
				_pointerDown(x, y);
			}

			return handled;
		}

		protected override bool HandlePointerUp(double x, double y)
		{
			bool handled = base.HandlePointerUp(x, y);
			if(_pointerUp != null)
			{
				_pointerUp(x, y);
			}

			return handled;
		}
	}
}
