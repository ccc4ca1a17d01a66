namespace Infragistics
{
	/// <summary>
	/// ScrollableSnapshotView
	/// </summary>
	public class ScrollableSnapshotView : AnimatedSnapshotView, CPScrollViewDelegate
	{
		private CPScrollView _scrollView;
		private CPView _dummyZoomView;
		private ZoomType _zoomType;
		private bool _scrollCalled;
		private bool _active;
		private double _prevZoom;
		private double _prevOffsetX;
		private double _prevOffsetY;

		/// <summary>
		/// constructor
		/// </summary>
		/// <param name="contextId">contextId</param>
		public  ScrollableSnapshotView(string contextId) : base(contextId)
		{
		}

		/// <summary>
		/// Set up method
		/// </summary>
		public override void Setup()
		{
			this._zoomType = ZoomType.ZoomXY;
			this._scrollView = new CPScrollView(ContextId);
			this._scrollView.PinchGestureEnabled = true;
			this._scrollView.ScrollDelegate = this;
			// This initial limit of 200 can be lowered or raised through SetScrollViewMaximum.
			this._scrollView.MaximumZoomScale = 200;
			AddSubview(this._scrollView);

			// add dummy zoom view
			this._dummyZoomView = new CPView(ContextId);
			// The dummy view is only measured and zoomed so the scroll view tracks the zoom scale.
			// It is never drawn.
			this._dummyZoomView.IsHidden = true;
			this._scrollView.AddSubview(this._dummyZoomView);
			base.Setup();
		}

		/// <summary>
		/// Enables or disables scrolling.
		/// </summary>
		/// <param name="canScroll">canScroll</param>
		public void SetAllowScrolling(bool canScroll)
		{
			this._scrollView.SetCanScroll(canScroll);
		}

		/// <summary>
		/// Current zoom setting.
		/// </summary>
		public ZoomType ZoomType
		{
			get { return this._zoomType; }
		}

		/// <summary>
		/// Flag used by external components to determine when scrolling is occurring.
		/// </summary>
		public bool IsActive
		{
			get
			{
				return _active;
			}
		}

		/// <summary>
		/// Set zoom type
		/// </summary>
		/// <param name="zoomType">zoomType</param>
		public override void SetZoomType(ZoomType zoomType)
		{
			this._zoomType = zoomType;

			// Each zoom type only changes scroll bar visibility here. UpdateCanvasScale decides
			// which axes actually follow the zoom.
			if (zoomType == ZoomType.ZoomXY)
			{
				// enable both horizontial and vertical scroll bars
				this._scrollView.SetScrollBarVisiblitity(true, true);
				return;
			}

			if (zoomType == ZoomType.ZoomNone)
			{
				// disable both horizontial and vertical scroll bars
				this._scrollView.SetScrollBarVisiblitity(false, false);
				return;
			}

			if (zoomType == ZoomType.ZoomX)
			{
				// only enable horizontial scroll bars
				this._scrollView.SetScrollBarVisiblitity(true, false);
				return;
			}

			// only enable vertical scroll bars
			if (zoomType == ZoomType.ZoomY)
			{
				this._scrollView.SetScrollBarVisiblitity(false, true);
			}
		}

		/// <summary>
		/// Maximum zoom factor.
		/// </summary>
		/// <param name="max">max</param>
		public void SetScrollViewMaximum(float max)
		{
			// A maximum below 1 or NaN would prevent the view from showing its full size, so it is
			// clamped to 1.
			if (max < 1 || double.IsNaN(max)) max = 1;

			// set now
			if (this._scrollView.MaximumZoomScale != (double)max)
			{
				this._scrollView.MaximumZoomScale = (double)max;
			}
		}

		/// <summary>
		/// Overridden where scroll view adds snapshot canvas.
		/// </summary>
		/// <param name="canvas">canvas</param>
		protected override void AttachCanvas(ChartCanvasView canvas)
		{
			this._scrollView.AddSubview(canvas);
		}

		/// <summary>
		/// Overridden where scroll view calls measure.
		/// </summary>
		/// <param name="canvas">canvas</param>
		/// <param name="x">x</param>
		/// <param name="y">y</param>		/// <param name="w">w</param>
		/// <param name="h">h</param>
		protected override void MeasureCanvas(ChartCanvasView canvas, double x, double y, double w, double h)
		{
			// The canvas is placed at the current scroll offset, so it stays over the viewport
			// while its Scale moves the content.
			MeasureView(canvas, this._scrollView.GetContentOffsetX(), this._scrollView.GetContentOffsetY(), w, h, 1);
		}

		private void DelayUpdateCanvas()
		{
			// A zoom callback updates the canvas only when no scroll callback has already handled
			// it.
			if (!this._scrollCalled)
			{
				UpdateCanvasScale(true, false, true);
			}
		}

		/// <summary>
		/// Handle UI Interaction (ex. scrolling and pinching)
		/// </summary>
		protected override bool HandlesUIInteraction()
		{
			return true;
		}

		#region Event handling

		/// <summary>
		/// API method for other views that intend to handle touch events
		/// directly and send them to the scroll view.
		/// </summary>
		public override bool HandlesTouchEvents
		{
			get { return true; }
		}

		/// <summary>
		/// HandleTouchesStart
		/// </summary>
		/// <param name="x">x</param>
		/// <param name="y">y</param>
		/// <param name="quietly">quietly</param>
		protected override bool HandleTouchesStart(double[] x, double[] y, bool quietly)
		{
			return this._scrollView.BeginTouchStart(x, y, quietly);
		}

		/// <summary>
		/// HandleTouchesMove
		/// </summary>
		/// <param name="x">x</param>
		/// <param name="y">y</param>
		protected override bool HandleTouchesMove(double[] x, double[] y)
		{
			return this._scrollView.BeginTouchMove(x, y);
		}

		/// <summary>
		/// HandleTouchesEnd
		/// </summary>
		/// <param name="count">count</param>
		protected override void HandleTouchesEnd(int count)
		{
			this._scrollView.BeginTouchEnd(count);
		}
		#endregion

		#region Scale calculation

		/// <summary>
		/// UpdateCanvasScale
		/// </summary>
		/// <param name="active">active</param>
		/// <param name="resetScroll">resetScroll</param>
		/// <param name="validateCall">validateCall</param>
		private void UpdateCanvasScale(bool active, bool resetScroll, bool validateCall)
		{
			// if no scaling set, just return
			if (this._zoomType == ZoomType.ZoomNone) return;

			// to protect from unanticipated nan/inf
			double vw = this._scrollView.ViewportWidth;
			double vh = this._scrollView.ViewportHeight;
			// A zero viewport would make the origin fractions NaN or infinite.
			if (vw == 0 || vh == 0)
			{
				return;
			}

			// validate values to see whether there was a change since last call
			if (validateCall &&
					this._scrollView.GetContentOffsetX() == this._prevOffsetX &&
					this._scrollView.GetContentOffsetY() == this._prevOffsetY &&
					this._prevZoom == this._scrollView.ZoomScale)
			{
				return;
			}

			// default scale values
			float originX = 0;
			float originY = 0;
			float scaleWidth = 1;
			float scaleHeight = 1;

			// set x values if needed
			if (this._zoomType == ZoomType.ZoomXY || this._zoomType == ZoomType.ZoomX)
			{
				originX = (float)this._scrollView.GetContentOffsetX() / (float)this._scrollView.GetContentWidth();
				scaleWidth = (float)this._scrollView.ZoomScale;
			}

			// set y values if needed
			if (this._zoomType == ZoomType.ZoomXY || this._zoomType == ZoomType.ZoomY)
			{
				originY = (float)this._scrollView.GetContentOffsetY() / (float)this._scrollView.GetContentHeight();
				scaleHeight = (float)this._scrollView.ZoomScale;
			}

			// apply new scale
			ScaleUpdated(new NativeRect(originX, originY, scaleWidth, scaleHeight));

			// reset previous values
			this._prevOffsetX = this._scrollView.GetContentOffsetX();
			this._prevOffsetY = this._scrollView.GetContentOffsetY();
			this._prevZoom = this._scrollView.ZoomScale;
		}

		/// <summary>
		/// ScaleUpdated
		/// </summary>
		/// <param name="scale">scale</param>
		private void ScaleUpdated(NativeRect scale)
		{
			// update the canvas view scale
			this.canvas.Scale = scale;
			Update(true);
		}

		#endregion

		#region Layout callbacks

		/// <summary>
		/// SizeChanged
		/// </summary>
		/// <param name="w">w</param>
		/// <param name="h">h</param>
		public override void SizeChanged(double w, double h)
		{
			// call into base
			base.SizeChanged(w, h);

			// need to remeasure scroll view
			MeasureView(this._scrollView, 0, 0, w, h);

			// call into dummy zoom view
			MeasureView(this._dummyZoomView, 0, 0, w, h);

			// call into scroll view
			this._scrollView.SetContentSize(w, h);
		}

		/// <summary>
		/// Sets whether the scroll view always bounces vertically.
		/// </summary>
		/// <param name="canBounce">canBounce</param>
		public void SetAlwaysBounceVertical(bool canBounce)
		{
			this._scrollView.AlwaysBounceVertical = canBounce;
		}

		/// <summary>
		/// Sets whether the scroll view always bounces horizontally.
		/// </summary>
		/// <param name="canBounce">canBounce</param>
		public void SetAlwaysBounceHorizontal(bool canBounce)
		{
			this._scrollView.AlwaysBounceHorizontal = canBounce;
		}

		#endregion


		#region Scroll methods handled

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public CPViewBase ViewForZoomingInScrollView(CPScrollViewBase scrollView)
		{
			// return dummy view
			return this._dummyZoomView;
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public void ScrollViewDidZoom(CPScrollViewBase scrollView)
		{
			this._active = true;
			this._scrollCalled = false;
			DelayUpdateCanvas();
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public void ScrollViewDidScroll(CPScrollViewBase scrollView)
		{
			this._active = true;
			this._scrollCalled = true;
			double x = this._scrollView.GetContentOffsetX();
			double y = this._scrollView.GetContentOffsetY();
			// The canvas is moved to the new scroll position before its scale is updated.
			this._scrollView.MeasureView(this.canvas, x, y, this._scrollView.CurrentWidth, this._scrollView.CurrentHeight);
			UpdateCanvasScale(true, false, true);
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		/// <param name="decelerate">decelerate</param>
		public void ScrollViewDidEndDragging(CPScrollViewBase scrollView, bool decelerate)
		{
			// When deceleration follows the drag, the interaction stays active until
			// ScrollViewDidEndDecelerating.
			if (!decelerate)
			{
				this._active = false;
				UpdateCanvasScale(true, false, false);
			}
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public void ScrollViewDidEndScrollingAnimation(CPScrollViewBase scrollView)
		{
			// no action needed for delegate method
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public void ScrollViewWillBeginDecelerating(CPScrollViewBase scrollView)
		{
			// no action needed for delegate method
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		public void ScrollViewDidEndDecelerating(CPScrollViewBase scrollView)
		{
			this._active = false;
			UpdateCanvasScale(true, false, false);
		}

		/// <summary>
		/// Called by scroll view delegate
		/// </summary>
		/// <param name="scrollView">scrollView</param>
		/// <param name="view">view</param>
		/// <param name="scale">scale</param>
		public void ScrollViewDidEndZooming(CPScrollViewBase scrollView, CPViewBase view, float scale)
		{
			this._active = false;
			UpdateCanvasScale(true, false, false);
		}
		#endregion
	}
}
