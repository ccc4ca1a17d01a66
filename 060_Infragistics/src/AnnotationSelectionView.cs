/*
 * Draws resize handles and a border for a selected annotation, and turns pointer drags on that
 * view into new frame rectangles that it reports to a delegate. The owner passes in the
 * annotation's frame and the parent's size through SetActualBounds. A pointer down stores that
 * frame and the drag start point and works out which handle was hit. Each move, and the final
 * pointer up, rebuild a frame from that stored state plus the drag delta, clamp it inside the
 * parent, and send it through SelectionViewFrameChanged. MovingStarted and MovingEnded mark the
 * start and end of the gesture.
 */
using Infragistics;
using System;

namespace Infragistics
{
	public class AnnotationSelectionView : DrawingViewBase
	{
		/// <summary>
		/// Receives MovingStarted, SelectionViewFrameChanged and MovingEnded. Every call is guarded
		/// by a null check, so it may be left unset.
		/// </summary>
		[Weak]
		public AnnotationSelectionViewDelegate SelectionDelegate;
		private double _resizeHandlerSize;
		/// <summary>
		/// Side of the square hit area around each handle, 30 density-scaled units. Half of it
		/// becomes ResizeHandlerHitTargetSizeOffset, the margin that Draw uses to place the
		/// handles.
		/// </summary>
		private double _resizeHandleHitTargetSize;
		public double ResizeHandlerHitTargetSizeOffset;
		private bool _mouseDown;
		private AnnotationResizeHandleLocation _currentLocation;
		/// <summary>
		/// When true, only the left and right middle handles are drawn and hit-tested. Setup resets
		/// it to false.
		/// </summary>
		public bool horizontalSelectionOnly;
		/// <summary>
		/// The frame and parent size last passed to SetActualBounds. The view never writes them
		/// itself, so the Top/Bottom, Left/Right and move cases in UpdateFrame use whatever width
		/// and height were last supplied.
		/// </summary>
		private double _frameX;
		private double _frameY;
		private double _frameW;
		private double _frameH;
		private double _parentWidth;
		private double _parentHeight;
		/// <summary>
		/// Snapshot taken on pointer down. Every UpdateFrame call measures from here rather than
		/// from the previous move, so deltas never build up.
		/// </summary>
		private double _startFrameX;
		private double _startFrameY;
		private double _startFrameW;
		private double _startFrameH;
		private double _startDragX;
		private double _startDragY;

		public AnnotationSelectionView(string contextId) : base(contextId)
		{
		}

		public override void Setup()
		{
			base.Setup();
			_resizeHandleHitTargetSize = (double)NativeUIUtility.Utility().Densify(30d);
			ResizeHandlerHitTargetSizeOffset = (double)(_resizeHandleHitTargetSize / 2d);
			_resizeHandlerSize = (double)NativeUIUtility.Utility().Densify(8d);
			SetBackgroundColor(ColorUtility.ConvertToNative(0));
			_currentLocation = AnnotationResizeHandleLocation.None;
			horizontalSelectionOnly = false;
		}

		/// <summary>
		/// Each handle spans offset - handleSize to offset from the left edge, and w - offset to w
		/// - offset + handleSize from the right edge. The border is inset by offset - handleSize/2,
		/// so it runs through the handle centres. With offset 15 and handle 8, the left handle
		/// covers 7 to 15 and the border sits at 11. Handles are filled with the accent colour and
		/// a zero stroke. The outline is drawn last, with a fill argument of 0 and a 2-unit accent
		/// stroke.
		/// </summary>
		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			base.Draw(canvas, w, h, info);
			float offset = (float)ResizeHandlerHitTargetSizeOffset;
			float handleSize = (float)_resizeHandlerSize;
			float borderInset = (float)(offset - handleSize / 2d);
			float left = (float)(offset - handleSize);
			float top = left;
			float right = (float)w - offset;
			float bottom = (float)h - offset;
			float middleY = ((float)h - handleSize) / 2f;
			float middleX = ((float)w - handleSize) / 2f;
			int color = CurrentTheme.AccentColor.Color;
			int fillColor = color;
			int strokeColor = 0;
			int strokeWidth = 0;
			// Corner and top/bottom handles are skipped in horizontal-only mode. The two middle
			// handles below are always drawn.
			if (!horizontalSelectionOnly)
			{
				base.DrawRect(canvas, left, top, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
				base.DrawRect(canvas, middleX, top, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
				base.DrawRect(canvas, right, top, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
				base.DrawRect(canvas, left, bottom, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
				base.DrawRect(canvas, middleX, bottom, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
				base.DrawRect(canvas, right, bottom, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
			}
			base.DrawRect(canvas, left, middleY, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
			base.DrawRect(canvas, right, middleY, handleSize, handleSize, fillColor, strokeColor, strokeWidth);
			base.DrawRect(canvas, borderInset, borderInset, (float)w - borderInset * 2f, (float)h - borderInset * 2f, 0, color, 2f);
		}

		/// <summary>
		/// Must be called with the current frame before a drag starts, because HandlePointerDown
		/// copies these values as the starting point.
		/// </summary>
		public void SetActualBounds(double x, double y, double w, double h, double maxWidth, double maxHeight)
		{
			_frameX = x;
			_frameY = y;
			_frameW = w;
			_frameH = h;
			_parentWidth = maxWidth;
			_parentHeight = maxHeight;
		}

		protected override bool HandlesUIInteraction()
		{
			return true;
		}

		/// <summary>
		/// Always claims the gesture. A press that misses every handle resolves to None, which
		/// UpdateFrame treats as moving the whole frame.
		/// </summary>
		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			_mouseDown = true;
			_currentLocation = ResolveLocation(x, y);
			_startDragX = x;
			_startDragY = y;
			_startFrameX = _frameX;
			_startFrameY = _frameY;
			_startFrameW = _frameW;
			_startFrameH = _frameH;
			if (SelectionDelegate != null)
			{
				SelectionDelegate.MovingStarted();
			}
			return true;
		}

		/// <summary>
		/// Applies the release position once more before MovingEnded. An up with no matching down
		/// reports nothing but still returns true.
		/// </summary>
		protected override bool HandlePointerUp(double x, double y)
		{
			if (_mouseDown)
			{
				_mouseDown = false;
				UpdateFrame(x, y);
				if (SelectionDelegate != null)
				{
					SelectionDelegate.MovingEnded();
				}
			}
			return true;
		}

		/// <summary>
		/// Returns false when no press is in progress, so hover moves stay unhandled.
		/// </summary>
		protected override bool HandlePointerMove(double x, double y)
		{
			if (_mouseDown)
			{
				UpdateFrame(x, y);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Hit squares have side hitSize and sit at the view's corners and edge midpoints, measured
		/// from 0 rather than from the drawn handle positions. The cast to int truncates the scaled
		/// size. Left/Right are tested first; the corner and top/bottom tests then overwrite the
		/// result, so a corner wins where squares overlap. In a 100x100 view with hitSize 30, the
		/// point (10,10) is TopLeft and (10,50) is Left.
		/// </summary>
		private AnnotationResizeHandleLocation ResolveLocation(double x, double y)
		{
			double hitSize = (int)_resizeHandleHitTargetSize;
			double left = 0.0;
			double top = 0.0;
			double right = CurrentWidth - hitSize;
			double bottom = CurrentHeight - hitSize;
			double middleY = CurrentHeight / 2.0 - hitSize / 2.0;
			double middleX = CurrentWidth / 2.0 - hitSize / 2.0;
			AnnotationResizeHandleLocation result = AnnotationResizeHandleLocation.None;
			if (CPMathUtility.RectContainsPoint(left, middleY, hitSize, hitSize, x, y))
			{
				result = AnnotationResizeHandleLocation.Left;
			}
			else if (CPMathUtility.RectContainsPoint(right, middleY, hitSize, hitSize, x, y))
			{
				result = AnnotationResizeHandleLocation.Right;
			}
			if (!horizontalSelectionOnly)
			{
				if (CPMathUtility.RectContainsPoint(left, top, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.TopLeft;
				}
				else if (CPMathUtility.RectContainsPoint(middleX, top, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.Top;
				}
				else if (CPMathUtility.RectContainsPoint(right, top, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.TopRight;
				}
				else if (CPMathUtility.RectContainsPoint(left, bottom, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.BottomLeft;
				}
				else if (CPMathUtility.RectContainsPoint(middleX, bottom, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.Bottom;
				}
				else if (CPMathUtility.RectContainsPoint(right, bottom, hitSize, hitSize, x, y))
				{
					result = AnnotationResizeHandleLocation.BottomRight;
				}
			}
			// In horizontal-only mode the result is only ever Left, Right or None.
			if (horizontalSelectionOnly && result != AnnotationResizeHandleLocation.Left && result != AnnotationResizeHandleLocation.Right)
			{
				return AnnotationResizeHandleLocation.None;
			}
			return result;
		}

		/// <summary>
		/// Worked example with start x 50, width 100 and parent width 300. Right handle, dx +30:
		/// width becomes 130 and x stays 50. Left handle, dx -70: x would be -20, so it clamps to 0
		/// and the width becomes 150, keeping the right edge at 150. Move (None), dx +200: x is
		/// capped at maxX 200, so the frame stays inside the parent. The vertical block below
		/// follows the same rules with the top handles.
		/// </summary>
		private void UpdateFrame(double x, double y)
		{
			double deltaX = x - _startDragX;
			double deltaY = y - _startDragY;
			double maxX = _parentWidth - _startFrameW;
			double minX = 0.0;
			double newX = _startFrameX;
			double newW = _startFrameW + deltaX;
			if (_currentLocation == AnnotationResizeHandleLocation.TopLeft || _currentLocation == AnnotationResizeHandleLocation.Left || _currentLocation == AnnotationResizeHandleLocation.BottomLeft || _currentLocation == AnnotationResizeHandleLocation.None)
			{
				newX += deltaX;
				newW = _startFrameW - deltaX;
				if (_currentLocation != AnnotationResizeHandleLocation.None)
				{
					// For left-edge resizes, the cap shifts by the same delta as x. It then only
					// applies if the starting frame already overflowed. For a move it stays fixed,
					// so the right edge cannot pass the parent width.
					maxX += deltaX;
				}
			}
			double clampedX = System.Math.Min(newX, maxX);
			if (clampedX < minX)
			{
				clampedX = minX;
				// Past the left edge the width becomes the starting right edge, so a left resize
				// keeps its right side fixed. Otherwise the width is trimmed so the right edge
				// stays within the parent.
				newW = _startFrameW + _startFrameX;
			}
			else
			{
				newW = System.Math.Min(_parentWidth - clampedX, newW);
			}
			double maxY = _parentHeight - _startFrameH;
			double minY = 0.0;
			double newY = _startFrameY;
			double newH = _startFrameH + deltaY;
			if (_currentLocation == AnnotationResizeHandleLocation.TopLeft || _currentLocation == AnnotationResizeHandleLocation.Top || _currentLocation == AnnotationResizeHandleLocation.TopRight || _currentLocation == AnnotationResizeHandleLocation.None)
			{
				newY += deltaY;
				newH = _startFrameH - deltaY;
				if (_currentLocation != AnnotationResizeHandleLocation.None)
				{
					maxY += deltaY;
				}
			}
			double clampedY = System.Math.Min(newY, maxY);
			if (clampedY < minY)
			{
				clampedY = minY;
				newH = _startFrameH + _startFrameY;
			}
			else
			{
				newH = System.Math.Min(_parentHeight - clampedY, newH);
			}
			// The handle decides which sizes change. Corners change both. Top/Bottom change only
			// height, with width taken from _frameW. Left/Right change only width. A move keeps
			// the size and reports only when position or size differs from the snapshot, so a
			// click without motion sends nothing.
			switch (_currentLocation)
			{
			case AnnotationResizeHandleLocation.TopLeft:
			case AnnotationResizeHandleLocation.TopRight:
			case AnnotationResizeHandleLocation.BottomRight:
			case AnnotationResizeHandleLocation.BottomLeft:
				NotifyOfNewFrame(clampedX, clampedY, newW, newH);
				break;
			case AnnotationResizeHandleLocation.Top:
			case AnnotationResizeHandleLocation.Bottom:
				NotifyOfNewFrame(clampedX, clampedY, _frameW, newH);
				break;
			case AnnotationResizeHandleLocation.Left:
			case AnnotationResizeHandleLocation.Right:
				NotifyOfNewFrame(clampedX, clampedY, newW, _frameH);
				break;
			case AnnotationResizeHandleLocation.None:
				if (_startFrameX != clampedX || _startFrameY != clampedY || _startFrameW != _frameW || _startFrameH != _frameH)
				{
					NotifyOfNewFrame(clampedX, clampedY, _frameW, _frameH);
				}
				break;
			}
		}

		private void NotifyOfNewFrame(double x, double y, double w, double h)
		{
			if (SelectionDelegate != null)
			{
				SelectionDelegate.SelectionViewFrameChanged(x, y, w, h);
			}
		}
	}
}
