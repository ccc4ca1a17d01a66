/*
 * Draws a drag handle, a one-unit separator line across the middle with a small rounded thumb
 * beside it, and reports pointer drags through the DragStart, DragMove and DragEnd callbacks.
 * Position is a fraction from 0 to 1 of Size. It is updated on every move before DragMove runs, so
 * that callback can read the new value. Orientation decides which way the line runs and which
 * pointer coordinate moves Position.
 */
using System;
using System.Linq;
namespace Infragistics
{
	public class CPResizerView : CPViewBase
	{
		private CPView _thumb;
		private CPViewBase _separator;
		private double _dragStartX;
		private double _dragStartY;
		public double Size;
		public double Position;
		public PointExecutionBlock DragStart;
		public PointExecutionBlock DragMove;
		public PointExecutionBlock DragEnd;
		public Orientation Orientation;
		public CPResizerView(string contextId) : base(contextId)
		{
			Orientation = Orientation.Horizontal;
			SetCursor(CPCursors.Grab);
			_separator = new CPViewBase(base.ContextId);
			_separator.SetBackgroundColor(CurrentTheme.DividerColor.Native);
			AddSubview(_separator);
			_thumb = new CPView(base.ContextId);
			_thumb.SetCornerRadius(NativeUIUtility.Utility().Densify(2));
			_thumb.SetBackgroundColor(CurrentTheme.HintTextColor.Native);
			AddSubview(_thumb);
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double thickness = NativeUIUtility.Utility().Densify(1);
			double thumbLength = NativeUIUtility.Utility().Densify(20);
			double thumbThickness = NativeUIUtility.Utility().Densify(4);
			double relativeOffset = NativeUIUtility.Utility().Densify(2);
			if (Orientation == Orientation.Horizontal)
			{
				MeasureView(_separator, 0, h / 2 - thickness / 2, w, thickness, 1);
				// The thumb is centred along the line and shifted 2 density units past it.
				MeasureView(_thumb, w / 2 - thumbLength / 2, h / 2 + relativeOffset, thumbLength, thumbThickness, 1);
			}
			else
			{
				MeasureView(_separator, w / 2 - thickness / 2, 0, thickness, h, 1);
				MeasureView(_thumb, w / 2 + relativeOffset, h / 2 - thumbLength / 2, thumbThickness, thumbLength, 1);
			}
		}
		protected override bool HandlesUIInteraction()
		{
			return true;
		}
		public override bool HandlesTouchEvents
		{
			get { return false; }
		}
		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			SetCursor(CPCursors.Grabbing);
			// The press point is kept for the whole drag, and each move is measured from it rather
			// than from the previous move.
			_dragStartX = x;
			_dragStartY = y;
			if (DragStart != null) DragStart(x, y);
			return true;
		}
		protected override bool HandlePointerUp(double x, double y)
		{
			SetCursor(CPCursors.Grab);
			if (DragEnd != null) DragEnd(x, y);
			return base.HandlePointerUp(x, y);
		}
		protected override bool HandlePointerMove(double x, double y)
		{
			if (Orientation == Orientation.Horizontal)
			{
				// A horizontal line is dragged vertically, so y drives Position, and moving down
				// lowers it. For example, Size 200, Position 0.5, a press at y 100 and a move to y
				// 120 give (100 - 120 + 100) / 200 = 0.4, clamped to 0..1.
				Position = Math.Min(Math.Max((Size * Position - y + _dragStartY) / Size, 0.0), 1.0);
			}
			else
			{
				Position = Math.Min(Math.Max((Size * Position - x + _dragStartX) / Size, 0.0), 1.0);
			}
			if (DragMove != null) DragMove(x, y);
			return true;
		}
	}
}
