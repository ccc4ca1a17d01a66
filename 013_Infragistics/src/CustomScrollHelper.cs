/*
 * Turns pointer, touch and wheel input into panning and zooming of a normalized view rectangle,
 * and runs fling and bounce-back animations on one timer per axis. In _scale, X and Y are the
 * visible window's start in content units and Width and Height are zoom factors, so the visible
 * span is 1/Width; an axis is in bounds when X >= 0 and X + 1/Width <= 1. The Handle methods
 * record anchors and call helpers that rewrite _scale. On release, MouseUpHelper either bounces an
 * out-of-bounds axis back or starts a decelerating scroll that can turn into a bounce. Every
 * change is reported through ScrollHelperDelegate.SnapshotUpdateNeeded, and SetSnapshot must be
 * called before input arrives because the handlers read the canvas frame from _lastSnapshot.
 */
using System;
using Infragistics.Controls.Charts;

namespace Infragistics
{
    public partial class CustomScrollHelper
    {
		#region Constants

		/// <summary>
		/// Maximum gap between the last move and the release for a fling to start, in
		/// GetCurrentTime units, which the code turns into milliseconds by multiplying by
		/// TO_MILLISECONDS.
		/// </summary>
		protected const double TIMER_THRESHOLD = 0.1;
		protected const double BOUNCE_DURATION = 1.0d;
		protected const int TO_MILLISECONDS = 1000;
		/// <summary>
		/// Scales both fling durations in MouseUpHelper; at 1 they are unchanged.
		/// </summary>
		protected const double MUlTIPLIER = 1;

		#endregion

		#region Private Properties

		public CustomScrollViewerDelegate ScrollHelperDelegate;
		/// <summary>
		/// Starts as the whole content at zoom 1: offset 0 and span 1 on both axes.
		/// </summary>
		protected NativeRect _scale = new NativeRect(0.0f, 0.0f, 1.0f, 1.0f);
		/// <summary>
		/// Zoom captured when two fingers touch down; the pinch scales from this value instead of
		/// the running _scale, so repeated moves don't compound.
		/// </summary>
		protected NativeRect _tempScale;
		protected double _tempZoomScale;
		protected double _previousScaleX;
		protected double _previousScaleY;
		protected double _velocityX;
		protected double _velocityY;
		protected double _scrollDisplacementX;
		protected double _scrollDisplacementY;
		/// <summary>
		/// Start and target offsets of the current scroll or bounce; each tick eases between them.
		/// </summary>
		protected double _previousContentOffsetX;
		protected double _previousContentOffsetY;
		protected double _finalContentOffsetX;
		protected double _finalContentOffsetY;
		/// <summary>
		/// Pointer position from the last pan step, in canvas coordinates; each move pans by its
		/// distance from here.
		/// </summary>
		protected double _anchorPointX;
		protected double _anchorPointY;
		/// <summary>
		/// Position reached by the last scroll tick, which a bounce then starts from.
		/// </summary>
		protected double _lastX;
		protected double _lastY;
		/// <summary>
		/// Negative, so dividing a drag velocity by it gives a displacement that moves the offset
		/// the same way the drag did.
		/// </summary>
		protected const double DECELERATION = -0.0020020026706730793;
		protected CPTimer _scrollAnimationTimerHorizontal;
		protected CPTimer _scrollAnimationTimerVertical;
		/// <summary>
		/// Built once in the constructor and reused on every timer start; the B blocks drive
		/// bounces, the others drive scrolls.
		/// </summary>
		private Infragistics.AnimationTickBlock _hTickBlock;
		private Infragistics.AnimationTickBlock _vTickBlock;
		private Infragistics.AnimationTickBlock _hBTickBlock;
		private Infragistics.AnimationTickBlock _vBTickBlock;
		protected double _scrollHDuration;
		protected double _scrollVDuration;
		protected double _scrollHStartTime;
		protected double _scrollVStartTime;
		protected double _lastTimeStampH;
		protected double _lastTimeStampV;
		protected double _previousTouchMoveTimeStamp;
		protected double _tempTouchMoveTimeStamp;
		protected SnapshotBase _lastSnapshot;
		/// <summary>
		/// NaN means no move since the press. ScrollEventHelper seeds it, and MouseUpHelper treats
		/// NaN as "no fling".
		/// </summary>
		protected NativePoint _previousTouch = new NativePoint(System.Single.NaN, System.Single.NaN);
		/// <summary>
		/// Finger positions at the start of a pinch; null while only one finger is down.
		/// </summary>
		protected NativePoint[] _anchorPoints;
		protected bool _mouseDown;
		protected bool _mouseOver;
		protected bool _isMultitouch;
		protected bool _wasMultitouch;
		private double _startX;
		private double _startY;
		/// <summary>
		/// Upper limit for Width and Height during wheel and pinch zoom.
		/// </summary>
		public float maxZoomScale;
		public ZoomType zoomType;
		#endregion

		#region Constructor

		/// <summary>
		/// Both timers share the context id, and each tick block routes timer progress to its
		/// axis's scroll or bounce step.
		/// </summary>
		public CustomScrollHelper(string contextId)
		{
			_scrollAnimationTimerHorizontal = new CPTimer(contextId);
			_scrollAnimationTimerVertical = new CPTimer(contextId);
			
			_hTickBlock = new Infragistics.AnimationTickBlock((double p) =>
			{
				AnimateScrollH(p);
			});
			_vTickBlock = new Infragistics.AnimationTickBlock((double p) =>
			{
				AnimateScrollV(p);
			});
			_hBTickBlock = new Infragistics.AnimationTickBlock((double p) =>
			{
				AnimateBounceH(p);
			});
			_vBTickBlock = new Infragistics.AnimationTickBlock((double p) =>
			{
				AnimateBounceV(p);
			});
		}
		#endregion

		protected void StopAnimationTimers()
		{
			_scrollAnimationTimerHorizontal.Stop();
			_scrollAnimationTimerVertical.Stop();
		}

		#region Public

		public NativeRect ZoomScale
		{
			get { return _scale; }
		}

		public void SetSnapshot(SnapshotBase snapshot)
		{
			_lastSnapshot = snapshot;
		}

		public bool HorizontalZoomable() { return (zoomType == ZoomType.Horizontal || zoomType == ZoomType.Bidirectional); }

		public bool VerticalZoomable() { return (zoomType == ZoomType.Vertical || zoomType == ZoomType.Bidirectional); }

		/// <summary>
		/// Starts an eased return of X to the nearest legal offset. Nothing runs if the axis isn't
		/// zoomable or X is already in bounds.
		/// </summary>
		protected void BounceHelperH()
		{
			if (!HorizontalZoomable())
				return;

			_scrollHDuration = BOUNCE_DURATION;
			_scrollHStartTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			// X < 0 goes to 0, and a right edge past 1 goes to 1 - 1/Width. Example: Width 2, X
			// 0.7 gives a right edge of 1.2, so the target is 0.5.
			_finalContentOffsetX = (_scale.X < 0) ? 0 :
				(_scale.X + 1 / _scale.Width > 1.0d) ?
				1 - 1 / _scale.Width : _scale.X;

			_previousContentOffsetX = _scale.X;

			if (_finalContentOffsetX == _previousContentOffsetX)
				return;

			_scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration, _hTickBlock);
		}

		public void BounceHelperV()
		{
			if (!VerticalZoomable())
				return;

			_scrollVDuration = BOUNCE_DURATION;
			_scrollVStartTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			_finalContentOffsetY = (_scale.Y < 0) ? 0 :
				(_scale.Y + 1 / _scale.Height > 1.0d) ?
				1 - 1 / _scale.Height : _scale.Y;

			_previousContentOffsetY = _scale.Y;

			if (_finalContentOffsetY == _previousContentOffsetY)
				return;

			_scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration, _vTickBlock);
		}

		/// <summary>
		/// Expects MouseUpHelper to have set _previousContentOffsetX, _finalContentOffsetX and
		/// _scrollHDuration already.
		/// </summary>
		public void StartScrollAnimationH()
		{
			if (!HorizontalZoomable())
				return;

			double currentTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			_scrollHStartTime = currentTime;
			_lastTimeStampH = currentTime;
			_lastX = _scale.X;
			_scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration, _hTickBlock);
		}
		public void StartScrollAnimationV()
		{
			if (!VerticalZoomable())
				return;

			double currentTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			_scrollVStartTime = currentTime;
			_lastTimeStampV = currentTime;
			_lastY = _scale.Y;
			_scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration, _vTickBlock);
		}

		/// <summary>
		/// Eases from lastPos toward 30% of the overshoot past an edge and mirrors the path once it
		/// passes halfway, so the position swings back toward the edge. Returns oldScalePos
		/// unchanged when contentOffset is inside both edges.
		/// </summary>
		private double CalculateNewScalePositionForBounce(double oldScalePos, double contentOffset, double lastPos, double scaleSize, double percentComplete)
		{
			double pos = oldScalePos;
			if (contentOffset <= 0)
			{
				double fCorrectedContentOffsetX = contentOffset * 0.3;
				pos = lastPos + ChartsUtility.EaseOutCubic(percentComplete) * (fCorrectedContentOffsetX - lastPos);

				// Mirrors about the midpoint. Example: offset -0.2 gives a target of -0.06 and a
				// midpoint of -0.03, so pos -0.05 becomes -0.01.
				if (pos < fCorrectedContentOffsetX / 2)
					pos = fCorrectedContentOffsetX - pos;
			}

			// The far edge is 1 - 1/scaleSize. The same 30% overshoot and mirroring apply,
			// measured from that edge.
			if (contentOffset >= 1 - 1 / scaleSize)
			{
				double fCorrectedContentOffsetX = 1 - 1 / scaleSize + (contentOffset - (1 - 1 / scaleSize)) * 0.3;

				pos = lastPos + ChartsUtility.EaseOutCubic(percentComplete) * (fCorrectedContentOffsetX - lastPos);

				if (pos > (1 - 1 / scaleSize + fCorrectedContentOffsetX) / 2)
					pos = 1 - 1 / scaleSize + fCorrectedContentOffsetX - pos;
			}

			return pos;
		}

		private void UpdateSnapshotView(bool async)
		{
			if (ScrollHelperDelegate != null)
				ScrollHelperDelegate.SnapshotUpdateNeeded(async);
		}

		private double ResolveWidth()
		{
			if (ScrollHelperDelegate != null)
			{
				return ScrollHelperDelegate.CurrentViewWidth;
			}
			return 0.0;
		}

		private double ResolveHeight()
		{
			if (ScrollHelperDelegate != null)
			{
				return ScrollHelperDelegate.CurrentViewHeight;
			}
			return 0.0;
		}
		public void AnimateBounceH(double percentComplete)
		{
			// Stops the timer on the final tick and clamps progress, so the last frame lands
			// exactly at the curve's end.
			if (percentComplete >= 1.0d)
			{
				_scrollAnimationTimerHorizontal.Stop();
				percentComplete = 1.0d;
			}
			double scaleX = CalculateNewScalePositionForBounce(_scale.X, _finalContentOffsetX, _lastX, _scale.Width, percentComplete);
			_scale.X = (float)scaleX;
			UpdateSnapshotView(true);
		}

		public void AnimateBounceV(double percentComplete)
		{
			if (percentComplete >= 1.0d)
			{
				_scrollAnimationTimerVertical.Stop();
				percentComplete = 1.0d;
			}
			double scaleY = CalculateNewScalePositionForBounce(_scale.Y, _finalContentOffsetY, _lastY, _scale.Height, percentComplete);
			_scale.Y = (float)scaleY;
			UpdateSnapshotView(true);
		}

		/// <summary>
		/// One scroll tick. If the fling target lies past an edge and the position has reached that
		/// edge, the same timer restarts with the bounce block; otherwise X eases from the start
		/// offset toward the target.
		/// </summary>
		public void AnimateScrollH(double percentComplete)
		{
			double currentTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			if (percentComplete >= 1.0d)
			{
				_scrollAnimationTimerHorizontal.Stop();
				percentComplete = 1.0d;
			}

			_previousScaleX = _scale.X;

			if (_finalContentOffsetX < 0 && _scale.X <= 0)
			{
				double fCorrectedContentOffsetX = _finalContentOffsetX * 0.3; // final bounce point in relative scale2's Position units
				// Example: target -0.2 gives -0.06, so the remaining distance is 0.12 + _lastX.
				double remainingDisplacement = (0 - fCorrectedContentOffsetX) * 2 - (0 - _lastX);

				// Shortens the remaining duration by ChartsUtility.CalculateDecelerationTime for
				// that distance, capped at 1.
				_scrollHDuration = Math.Min(1.0d, _scrollHDuration - ChartsUtility.CalculateDecelerationTime(1, 1, 0, 1 - (float)remainingDisplacement));
				_scrollHStartTime = currentTime;
				_scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration, _hBTickBlock);
			}
			else if (_finalContentOffsetX > 1 - 1 / _scale.Width && _scale.X >= 1 - 1 / _scale.Width)
			{
                // Same calculation as the low edge, with offsets measured relative to 1.
                double fCorrectedContentOffsetX = (1 - 1 / _scale.Width + (_finalContentOffsetX - (1 - 1 / _scale.Width)) * 0.3) - 1;
                double remainingDisplacement = (fCorrectedContentOffsetX) * 2 - (_lastX - 1);

				_scrollHDuration = Math.Min(1.0d, _scrollHDuration - ChartsUtility.CalculateDecelerationTime(1, 1, 0, 1 - (float)remainingDisplacement));
				_scrollHStartTime = currentTime;
				_scrollAnimationTimerHorizontal.StartAnimationTimer(_scrollHDuration, _hBTickBlock);
			}
			else
			{
				_scale.X = (float)(_previousContentOffsetX + ChartsUtility.EaseOutCubic(percentComplete) * (_finalContentOffsetX - _previousContentOffsetX));
				_lastTimeStampH = currentTime;
				// Kept so a bounce that starts later begins from this position.
				_lastX = _scale.X;
			}
			UpdateSnapshotView(true);
		}

		public void AnimateScrollV(double percentComplete)
		{
			double currentTime = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();

			if (percentComplete >= 1.0d)
			{
				_scrollAnimationTimerVertical.Stop();
				percentComplete = 1.0d;
			}

			_previousScaleY = _scale.Y;

			if (_finalContentOffsetY < 0 && _scale.Y <= 0)
			{
				double fCorrectedContentOffsetY = _finalContentOffsetY * 0.3; // final bounce point in relative scale2's Position units
				double remainingDisplacement = (0 - fCorrectedContentOffsetY) * 2 - (0 - _lastY);

				_scrollVDuration = Math.Min(1.0d, _scrollVDuration - ChartsUtility.CalculateDecelerationTime(1, 1, 0, 1 - (float)remainingDisplacement));
				_scrollVStartTime = currentTime;
				_scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration, _vBTickBlock);
			}
			else if (_finalContentOffsetY > 1 - 1 / _scale.Height && _scale.Y >= 1 - 1 / _scale.Height)
			{
                double fCorrectedContentOffsetY = (1 - 1 / _scale.Height + (_finalContentOffsetY - (1 - 1 / _scale.Height)) * 0.3) - 1;
                double remainingDisplacement = (fCorrectedContentOffsetY) * 2 - (_lastY - 1);

				_scrollVDuration = Math.Min(1.0d, _scrollVDuration - ChartsUtility.CalculateDecelerationTime(1, 1, 0, 1 - (float)remainingDisplacement));
				_scrollVStartTime = currentTime;
				_scrollAnimationTimerVertical.StartAnimationTimer(_scrollVDuration, _vBTickBlock);
			}
			else
			{
				_scale.Y = (float)(_previousContentOffsetY + ChartsUtility.EaseOutCubic(percentComplete) * (_finalContentOffsetY - _previousContentOffsetY));
				_lastTimeStampV = currentTime;
				_lastY = _scale.Y;
			}
			UpdateSnapshotView(true);
		}

		/// <summary>
		/// One pan step. Does nothing unless at least one axis is zoomed past 1.
		/// </summary>
		public void ScrollEventHelper(NativePoint pt, double timestamp)
		{
			if (_scale.Width <= 1 && _scale.Height <= 1)
				return;
			if (Single.IsNaN(_previousTouch.X) || Single.IsNaN(_previousTouch.Y))
				_previousTouch = pt;

			// An axis that is already out of bounds pans at a third of the speed, which gives drag
			// resistance past the edge.
			NativePoint cMultiplierPoint = new NativePoint(1, 1);
			if (_scale.X < 0 || _scale.X + 1 / _scale.Width > 1.0d)
				cMultiplierPoint.X = 3;
			if (_scale.Y < 0 || _scale.Y + 1 / _scale.Height > 1.0d)
				cMultiplierPoint.Y = 3;

			float sav_fCanvasWidth = _lastSnapshot.canvasFrameWidth;
			float sav_fCanvasHeight = _lastSnapshot.canvasFrameHeight;

			double scaleX = 0.0d;
			double scaleY = 0.0d;
			if (HorizontalZoomable())
			{
				// The pixel delta becomes content units through the canvas size and the visible
				// span. Example: Width 2, canvas 400, drag 100 px left gives X + 0.125. A
				// non-zoomable axis keeps the 0 set above, so its offset resets to 0.
				scaleX = _scale.X + (1 / _scale.Width) * (_anchorPointX - pt.X) / sav_fCanvasWidth / cMultiplierPoint.X;
			}
			if (VerticalZoomable())
			{
				scaleY = _scale.Y + (1 / _scale.Height) * (_anchorPointY - pt.Y) / sav_fCanvasHeight / cMultiplierPoint.Y;
			}

			_anchorPointX = pt.X;
			_anchorPointY = pt.Y;
			// Velocity is in pixels per millisecond, capped at 15 in the positive direction only.
			// A zero interval keeps the previous velocity.
			double durationInMilliseconds = (timestamp - _previousTouchMoveTimeStamp) * TO_MILLISECONDS;

			if (durationInMilliseconds > 0)
			{
				_velocityX = Math.Min(15, (pt.X - _previousTouch.X) / durationInMilliseconds);
				_velocityY = Math.Min(15, (pt.Y - _previousTouch.Y) / durationInMilliseconds);
			}


			_previousTouchMoveTimeStamp = timestamp;
			_previousTouch = pt;
			// Taken from the clock, not from timestamp, because MouseUpHelper compares it against
			// the current time.
			_tempTouchMoveTimeStamp = Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime();
			_scale = new NativeRect((float)scaleX, (float)scaleY, _scale.Width, _scale.Height);

			UpdateSnapshotView(true);
		}

		/// <summary>
		/// Zooms around the pointer. The content point under the pointer stays fixed while the
		/// visible span is multiplied by fAbsMidPointRatio, and each side is clamped to [0, 1].
		/// </summary>
		protected void MouseWheelHelper(double delta, NativePoint pt, float maxZoom, float scrollAreaW, float scrollAreaH)
		{
			float fWidth = _scale.Width;
			float fHeight = _scale.Height;
			float fScaleX = _scale.X;
			float fScaleY = _scale.Y;

			// Delta is clamped to ±0.5. Example: delta 0.2 gives 0.8, so the span shrinks by 20%;
			// delta -0.3 gives 1.3, so it grows.
			double fAbsMidPointRatio = 1 - Math.Min(0.5, Math.Max(-0.5, delta));
			if (HorizontalZoomable())
			{
				// Zooms in only below maxZoom and out only above 1.
				if ((delta > 0 && fWidth < maxZoom) || (delta < 0 && fWidth > 1))
				{
					float fPtMidX = _scale.X + (1 / _scale.Width) * pt.X / scrollAreaW;
					fScaleX = (float)Math.Max(0, fPtMidX - fAbsMidPointRatio * (fPtMidX - _scale.X));
					double fMaxX = Math.Min(1, fPtMidX + fAbsMidPointRatio * (_scale.X + 1 / _scale.Width - fPtMidX));

					// Example: X 0, Width 1, pointer at 200 of 400 gives a midpoint of 0.5 and
					// sides 0.1 to 0.9, so Width becomes 1.25.
					fWidth = 1 / (float)(fMaxX - fScaleX);
					if (fWidth > maxZoom)
						fWidth = maxZoom;
				}
			}
			if (VerticalZoomable())
			{
				if ((delta > 0 && fHeight < maxZoom) || (delta < 0 && fHeight > 1))
				{
					float fPtMidY = _scale.Y + (1 / _scale.Height) * pt.Y / scrollAreaH;
					fScaleY = (float)Math.Max(0, fPtMidY - fAbsMidPointRatio * (fPtMidY - _scale.Y));
					double fMaxY = Math.Min(1, fPtMidY + fAbsMidPointRatio * (_scale.Y + 1 / _scale.Height - fPtMidY));
					fHeight = 1 / (float)(fMaxY - fScaleY);
					if (fHeight > maxZoom)
						fHeight = maxZoom;
				}
			}
			_scale = new NativeRect(fScaleX, fScaleY, fWidth, fHeight);

			// If the result still lies outside the content on an axis, that axis bounces back.
			if (_scale.X < 0 || _scale.X + 1 / _scale.Width > 1.0d)
			{
				BounceHelperH();
			}
			if (_scale.Y < 0 || _scale.Y + 1 / _scale.Height > 1.0d)
			{
				BounceHelperV();
			}
			UpdateSnapshotView(false);
		}

		/// <summary>
		/// Ends a drag. A release long after the last move, or with no move since the press, only
		/// bounces out-of-bounds axes. Otherwise each axis flings toward a projected offset, or
		/// bounces if it is already out of bounds.
		/// </summary>
		protected void MouseUpHelper(double width, double height)
		{
			if ((Infragistics.Controls.Charts.NativeUtility.Utility().GetCurrentTime() - _tempTouchMoveTimeStamp) > TIMER_THRESHOLD
				|| Single.IsNaN(_previousTouch.X) || Single.IsNaN(_previousTouch.Y))
			{
				if (_scale.X < 0 || _scale.X + 1 / _scale.Width > 1.0d)
				{
					BounceHelperH();
				}
				if (_scale.Y < 0 || _scale.Y + 1 / _scale.Height > 1.0d)
				{
					BounceHelperV();
				}
				return;
			}
			_previousContentOffsetX = _scale.X;
			_previousContentOffsetY = _scale.Y;

			// Displacement is in pixels; the next step turns it into content units by dividing by
			// Width and the view size.
			_scrollDisplacementX = _velocityX / DECELERATION;
			_scrollDisplacementY = _velocityY / DECELERATION;

			//No magic Numbers - represent different boundries for zooming areas.
			var minBoundX = -1.0f / _scale.Width;
			var minBoundY = -1.0f / _scale.Height;
			var maxBoundX = 1.0f + 1.0f / _scale.Width;
			var maxBoundY = 1.0f + 1.0f / _scale.Height;

			// The target may pass an edge by one visible span; AnimateScrollH later turns that
			// overshoot into a bounce.
			_finalContentOffsetX = Math.Min(maxBoundX, Math.Max(minBoundX, _scale.X + _scrollDisplacementX / _scale.Width / width));
			_finalContentOffsetY = Math.Min(maxBoundY, Math.Max(minBoundY, _scale.Y + _scrollDisplacementY / _scale.Height / height));

			double fAbsVX = Math.Abs(_velocityX);
			double fAbsVY = Math.Abs(_velocityY);

			// Duration is quadratic in speed. For |v| = 0, 5, 7.5 and 15 it is 2, 3, 3.125 and 2.
			_scrollHDuration = (-0.02 * fAbsVX * fAbsVX + 0.3 * fAbsVX + 2) * MUlTIPLIER;
			_scrollVDuration = (-0.02 * fAbsVY * fAbsVY + 0.3 * fAbsVY + 2) * MUlTIPLIER;

			if (_scale.X < 0 || _scale.X + 1 / _scale.Width > 1.0d)
			{
				BounceHelperH();
			}
			else
			{
				StartScrollAnimationH();
			}

			if (_scale.Y < 0 || _scale.Y + 1 / _scale.Height > 1.0d)
			{
				BounceHelperV();
			}
			else
			{
				StartScrollAnimationV();
			}
		}
		/// <summary>
		/// Works in canvas coordinates. One finger pans; two fingers pinch about their midpoint;
		/// other counts are ignored.
		/// </summary>
		protected void TouchMoveHelper(CPList touchPoints, double timestamp, float maxZoom)
		{
			var fCanvasX = _lastSnapshot.canvasFrameX;
			var fCanvasY = _lastSnapshot.canvasFrameY;
			var fCanvasWidth = _lastSnapshot.canvasFrameWidth;
			var fCanvasHeight = _lastSnapshot.canvasFrameHeight;

			if (touchPoints.Count() == 1)
			{
				NativePoint c1 = (NativePoint)touchPoints[0];
				NativePoint midPoint = new NativePoint(c1.X - fCanvasX, c1.Y - fCanvasY);

				ScrollEventHelper(midPoint, timestamp);
			}
			else if (touchPoints.Count() == 2)
			{
				NativePoint c1 = (NativePoint)touchPoints[0];
				NativePoint c2 = (NativePoint)touchPoints[1];

				NativePoint p1 = new NativePoint(c1.X - fCanvasX, c1.Y - fCanvasY);
				NativePoint p2 = new NativePoint(c2.X - fCanvasX, c2.Y - fCanvasY);
				NativePoint ptMid = new NativePoint(Math.Min(p1.X, p2.X) + Math.Abs(p1.X - p2.X) / 2, Math.Min(p1.Y, p2.Y) + Math.Abs(p1.Y - p2.Y) / 2);
				// Ignores a pinch whose midpoint lies off the canvas.
				if (ptMid.X < 0 || ptMid.X > fCanvasWidth || ptMid.Y < 0 || ptMid.Y > fCanvasHeight)
				{
					return;
				}
				// Captures the start distance when the pinch began as a one-finger touch.
				if (_anchorPoints == null)
				{
					_anchorPoints = new NativePoint[2];
					_anchorPoints[0] = new NativePoint(c1.X - fCanvasX, c1.Y - fCanvasY);
					_anchorPoints[1] = new NativePoint(c2.X - fCanvasX, c2.Y - fCanvasY);
				}

				var amagFirFir = Math.Sqrt(Math.Pow(_anchorPoints[0].X - _anchorPoints[1].X, 2) + Math.Pow(_anchorPoints[0].Y - _anchorPoints[1].Y, 2));
				var amagSecSec = Math.Sqrt(Math.Pow(p1.X - p2.X, 2) + Math.Pow(p1.Y - p2.Y, 2));
				// Fingers farther apart than at the start mean zooming in.
				bool isIn = amagFirFir < amagSecSec;

				var sav_fWidth = _scale.Width;
				var sav_fHeight = _scale.Height;
				var sav_x = _scale.X;
				var sav_y = _scale.Y;
				if (HorizontalZoomable())
				{
					if ((!isIn && sav_fWidth > 1) || (isIn && sav_fWidth < maxZoom))
					{
						// Width is the start zoom times the distance ratio, kept within [1,
						// maxZoom].
						sav_fWidth = (float)Math.Max(1, Math.Min(maxZoom, _tempZoomScale * amagSecSec / amagFirFir));
						var centerPosition = ptMid.X / fCanvasWidth;
						// Keeps the content under the midpoint at the same canvas fraction.
						// Example: start X 0, Width 1, midpoint at 0.5, ratio 2 gives Width 2 and
						// X 0.25, so 0.25 to 0.75 is shown.
						sav_x = Math.Max(0, _tempScale.X + centerPosition * (1 / _tempScale.Width - 1 / sav_fWidth));
					}
				}
				if (VerticalZoomable())
				{
					if ((!isIn && sav_fHeight > 1) || (isIn && sav_fHeight < maxZoom))
					{
						// Scales the Height captured at touch start.
						sav_fHeight = (float)(_tempScale.Height * (amagSecSec / amagFirFir));
						var centerPosition = ptMid.Y / fCanvasHeight;
						// Y follows the same midpoint rule from the start rectangle and is kept at
						// least 0.
						sav_y = Math.Max(0, Math.Min(maxZoom, (_tempScale.Y + centerPosition * (1 / _tempScale.Height - 1 / sav_fHeight))));
					}
				}
				_scale = new NativeRect(sav_x, sav_y, sav_fWidth, sav_fHeight);

				UpdateSnapshotView(false);
			}
		}
		public void HandleMouseDown(double x, double y)
		{
			_startX = x;
			_startY = y;
			_mouseDown = true;
			// A NaN previous touch makes the first move seed it, so a click with no move won't
			// fling.
			_previousTouch = new NativePoint(System.Single.NaN, System.Single.NaN);
			float fCanvasX = _lastSnapshot.canvasFrameX;
			float fCanvasY = _lastSnapshot.canvasFrameY;
			_anchorPointX = x - fCanvasX;
			_anchorPointY = y - fCanvasY;
			// Stops a running fling or bounce so the press catches the content.
			StopAnimationTimers();
		}
		public void HandleMouseUp()
		{
			_mouseDown = false;
			MouseUpHelper(ResolveWidth(), ResolveHeight());
		}
		/// <summary>
		/// Reads x[0], so at least one touch is expected. With more than two touches the anchors
		/// stay as they were.
		/// </summary>
		public void HandleTouchStart(double[] x, double[] y)
		{
			int touchesCount = x.Length;

			_wasMultitouch = false;
			_isMultitouch = touchesCount > 1;

			#region resetTouchAnchors
			StopAnimationTimers();

			float fCanvasX = _lastSnapshot.canvasFrameX;
			float fCanvasY = _lastSnapshot.canvasFrameY;
			_startX = x[0];
			_startY = y[0];
			if (touchesCount == 1)
			{
				_anchorPointX = x[0] - fCanvasX;
				_anchorPointY = y[0] - fCanvasY;
				_previousTouch = new NativePoint(System.Single.NaN, System.Single.NaN);
				_anchorPoints = null;
			}
			else if (touchesCount == 2)
			{
				// Snapshot of the zoom that TouchMoveHelper scales from during this pinch.
				_tempZoomScale = _scale.Width;
				_tempScale = _scale;
				_anchorPoints = new NativePoint[2];
				_anchorPoints[0] = new NativePoint((float)(x[0] - fCanvasX), (float)(y[0] - fCanvasY));
				_anchorPoints[1] = new NativePoint((float)(x[1] - fCanvasX), (float)(y[1] - fCanvasY));
			}

			#endregion resetTouchAnchors
		}

		/// <summary>
		/// Packs the raw touch coordinates into a point list, passes it through ResetTouchAnchors,
		/// then pans or pinches with maxZoomScale as the limit.
		/// </summary>
		public void HandleTouchMove(double[] x, double[] y)
		{
			double timestamp = NativeUtility.Utility().GetCurrentTime();

			double fCanvasX = _lastSnapshot.canvasFrameX;
			double fCanvasY = _lastSnapshot.canvasFrameY;
			double fCanvasWidth = _lastSnapshot.canvasFrameWidth;
			double fCanvasHeight = _lastSnapshot.canvasFrameHeight;

			int count = x.Length;
			CPList touchPoints = new CPList();
			for (int i = 0; i < count; ++i)
			{
				touchPoints.Add(new NativePoint((float)x[i], (float)y[i]));
			}

			#region ResetTouchAnchors
			ResetTouchAnchors(touchPoints);
			#endregion ResetTouchAnchors


			_isMultitouch = count > 1;

			float fUserMax = maxZoomScale;
			TouchMoveHelper(touchPoints, timestamp, fUserMax);
		}
		/// <summary>
		/// One finger ends like a mouse release. Two fingers reset any zoom factor below 1 to 1
		/// with offset 0, then bounce out-of-bounds axes.
		/// </summary>
		public void HandleTouchEnd(int touchCount)
		{
			_isMultitouch = false;
			_wasMultitouch = false;
			if (touchCount == 1)
			{
				MouseUpHelper(ResolveWidth(), ResolveHeight());
			}
			else if (touchCount == 2)
			{
				if (_scale.Width < 1)
				{
					_scale = new NativeRect(0, _scale.Y, 1, _scale.Height);
				}
				if (_scale.Height < 1)
				{
					_scale = new NativeRect(_scale.X, 0, _scale.Width, 1);
				}

				if (_scale.X < 0 || _scale.X + 1 / _scale.Width > 1.0d)
				{
					BounceHelperH();
				}
				if (_scale.Y < 0 || _scale.Y + 1 / _scale.Height > 1.0d)
				{
					BounceHelperV();
				}

				UpdateSnapshotView(false);
			}
		}

		/// <summary>
		/// Replaces the velocity from pan steps with the supplied one, then takes the usual release
		/// path.
		/// </summary>
		public void HandleTouchVelocity(double x, double y)
		{
			_velocityX = x;
			_velocityY = y;
			MouseUpHelper(ResolveWidth(), ResolveHeight());
		}
		public void HandleMouseWheel(double x, double y, double delta)
		{
			StopAnimationTimers();
			float fCanvasX = _lastSnapshot.canvasFrameX;
			float fCanvasY = _lastSnapshot.canvasFrameY;
			float fCanvasWidth = _lastSnapshot.canvasFrameWidth;
			float fCanvasHeight = _lastSnapshot.canvasFrameHeight;

			var ptPointer = new NativePoint((float)(x - fCanvasX), (float)(y - fCanvasY));
			// Wheel events outside the canvas are ignored after stopping animations.
			if (ptPointer.X < 0 || ptPointer.X > fCanvasWidth || ptPointer.Y < 0 || ptPointer.Y > fCanvasHeight)
				return;

			float fUserMax = maxZoomScale;

			MouseWheelHelper(delta, ptPointer, fUserMax, fCanvasWidth, fCanvasHeight);
		}
		/// <summary>
		/// Pans only while the button is held; always reports the move as handled.
		/// </summary>
		public bool HandleMouseMove(double x, double y)
		{
			double timestamp = NativeUtility.Utility().GetCurrentTime();
			float fCanvasX = _lastSnapshot.canvasFrameX;
			float fCanvasY = _lastSnapshot.canvasFrameY;

			NativePoint ptPointer = new NativePoint((float)(x - fCanvasX), (float)(y - fCanvasY));
			if (_mouseDown)
				ScrollEventHelper(ptPointer, timestamp);
			return true;
		}
		public void HandleMouseEnter()
		{
			_mouseOver = true;
		}
		public void HandleMouseLeave()
		{
			// Clears the pressed state so a return without a new press doesn't pan; no release
			// animation starts.
			_mouseOver = false;
			_mouseDown = false;
		}
		/// <summary>
		/// Stops and drops both timers; the null checks make a second call do nothing.
		/// </summary>
		public void Unload()
		{
			if (_scrollAnimationTimerHorizontal != null)
			{
				_scrollAnimationTimerHorizontal.Stop();
				_scrollAnimationTimerHorizontal = null;
			}
			if (_scrollAnimationTimerVertical != null)
			{
				_scrollAnimationTimerVertical.Stop();
				_scrollAnimationTimerVertical = null;
			}
		}
		#endregion
    }
}
