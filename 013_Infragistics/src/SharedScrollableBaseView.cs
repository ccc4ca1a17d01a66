/*
 * A snapshot view that sends pointer, touch and wheel input to a CustomScrollHelper and draws with
 * that helper's zoom rectangle. The view also serves as the helper's delegate, giving it the
 * current view size and turning its update requests into Update calls. Setup creates the helper,
 * so it must run before zoom settings or input arrive. Touch and wheel input are handled only when
 * the last snapshot enables user interaction; pointer input is forwarded regardless.
 */
using Infragistics.Controls.Charts;
using System.Windows;

namespace Infragistics
{
	public abstract class SharedScrollableBaseView : AnimatedSnapshotView, CustomScrollViewerDelegate
	{
		#region Constructor

		public SharedScrollableBaseView(string contextId) : base(contextId) { }

		#endregion

		#region Private Fields

		protected CustomScrollHelper _scrollHelper;

		#endregion

		#region Overrides

		/// <summary>
		/// Base setup comes first so _lastSnapshot and ContextId are ready before the helper is
		/// built.
		/// </summary>
		public override void Setup()
		{
			base.Setup();

			_scrollHelper = new CustomScrollHelper(ContextId);
			_scrollHelper.SetSnapshot(_lastSnapshot);
			_scrollHelper.ScrollHelperDelegate = this;
		}

		public override void SetZoomType(ZoomType zoomType)
		{
			this._scrollHelper.zoomType = zoomType;
		}

		protected override NativeRect ResolveScale()
		{
			return _scrollHelper.ZoomScale;
		}

		public override float GetMaximumZoomScale(SnapshotBase snapshot)
		{
			return _scrollHelper.maxZoomScale;
		}

		public void SetScrollViewMaximum(float maximum)
		{
			_scrollHelper.maxZoomScale = maximum;
		}
		/// <summary>
		/// Called by the helper on each pan, zoom or animation tick; async is passed through to
		/// Update.
		/// </summary>
		public void SnapshotUpdateNeeded(bool async) {
			Update(async);
		}
		public void LongPressTriggered(NativePoint point, System.GestureState state)
		{
			OnLongPress(point, state);
		}
		/// <summary>
		/// False when no snapshot has arrived yet.
		/// </summary>
		protected bool IsInteractionEnabled
		{
			get
			{
				return (this._lastSnapshot != null && this._lastSnapshot.userInteractionEnabled);
			}
		}
		public double CurrentViewWidth { get { return CurrentWidth; } }
		public double CurrentViewHeight { get { return CurrentHeight; } }
		protected override bool RequiresTouchSlopForMove
		{
			get
			{
				return true;
			}
		}
		public override bool HandlesTouchEvents
		{
			get
			{
				return true;
			}
		}

		public override bool HandlesScrollWheelEvents
		{
			get
			{
				return false;
			}
		}
		#endregion

		protected override bool HandlesUIInteraction()
		{
			return true;
		}


		protected override bool HandlePointerDown(double x, double y, bool quietly)
		{
			_scrollHelper.HandleMouseDown(x, y);
			return true;
		}

		protected override bool HandlePointerMove(double x, double y)
		{
			return _scrollHelper.HandleMouseMove(x, y);
		}

		protected override bool HandlePointerUp(double x, double y)
		{
			_scrollHelper.HandleMouseUp();
			return true;
		}

		protected override bool HandleTouchesStart(double[] x, double[] y, bool quietly)
		{
			if (IsInteractionEnabled) {
				_scrollHelper.HandleTouchStart(x, y);
				return true;
			}
			return false;
		}
		protected override bool HandleTouchesMove(double[] x, double[] y)
		{
			if (IsInteractionEnabled) {
				_scrollHelper.HandleTouchMove(x, y);
				return true;
			}
			return false;
		}
		protected override void HandleTouchesEnd(int count)
		{
			if (IsInteractionEnabled)
			{
				_scrollHelper.HandleTouchEnd(count);
			}
		}

		/// <summary>
		/// Only the vertical delta is used, as the zoom step; the horizontal delta is ignored.
		/// </summary>
		protected override bool HandleScrollWheel(double x, double y, double deltaX, double deltaY)
		{
			if (IsInteractionEnabled)
			{
				_scrollHelper.HandleMouseWheel(x, y, deltaY);
				return true;
			}
			return false;
		}

        /// <summary>
        /// The helper's Unload stops its timers after the base view unloads.
        /// </summary>
        public override void Unload()
        {
			base.Unload();
			
			_scrollHelper.Unload();
		}
	}
}
