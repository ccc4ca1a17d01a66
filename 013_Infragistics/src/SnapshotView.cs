/*
 * Hosts a chart canvas and keeps _lastSnapshot as the chart's current settings; Setup creates that
 * snapshot, so it must run before the property accessors. Update sizes _lastSnapshot, copies it
 * into a new snapshot and hands the copy to the canvas, which either renders it or just stores it
 * when rendering is skipped. AnimateInternal starts an animation between two snapshots. On each
 * tick, AnimationManagerTick copies the target into a new snapshot, transitions the start snapshot
 * into it and renders the result; AnimationManagerCompleted clears the animation state and runs
 * the completion callback.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Collections.Generic;

using System.Windows.Controls;
using System.Windows.Media.Effects;

namespace Infragistics
{
 public abstract class SnapshotView : CPViewBase, AnimationManagerDelegate
	{
		protected ChartCanvasView canvas;
		protected float _density;
		protected bool _isAnimating;
		bool _skipRender;

		PointExecutionBlock _viewClickedAction;

		AnimationManager _animationManager;
		protected SnapshotBase _lastSnapshot;
		SnapshotBase _animatedSnapshot;
		SnapshotBase _fromSnapshot;
		SnapshotBase _toSnapshot;
		ExecutionBoolBlock _animationCompleted;

		public SnapshotView(string contextId) : base(contextId)
		{

		}

		public bool SkipRender
		{
			get { return this._skipRender; }
			set { this._skipRender = value; }
		}

		public string Font
		{
			get { return this._lastSnapshot.fontName; }
			set { this._lastSnapshot.fontName = value; }
		}

		public System.Windows.Media.Color FontColor
		{
			get { return ColorUtility.ConvertToNative(this._lastSnapshot.fontColor); }
			set { this._lastSnapshot.fontColor = ColorUtility.ConvertToInt(value); }
		}

		public float LabelMinFontSize
		{
			get { return this._lastSnapshot.minFontSize; }
			set { this._lastSnapshot.minFontSize = value; }
		}

		public float LabelMaxFontSize
		{
			get { return this._lastSnapshot.maxFontSize; }
			set { this._lastSnapshot.maxFontSize = value; }
		}

		public float LabelFontSizePercent
		{
			get { return this._lastSnapshot.fontSizePercent; }
			set { this._lastSnapshot.fontSizePercent = value; }
		}

		public bool TreatNullValuesAsZeroes
		{
			get { return this._lastSnapshot.treatNullValuesAsZeroes; }
			set { this._lastSnapshot.treatNullValuesAsZeroes = value; }
		}	

		public override void Setup()
		{
			base.Setup();

			this.canvas = new ChartCanvasView(this.ContextId);

			// Canvas clicks go through CanvasClicked, which subclasses can override, to the action
			// set by AddViewClicked.
			this.canvas.AddClickHandler(new PointExecutionBlock((x, y) => { this.CanvasClicked(x, y); }));

			this.AttachCanvas(this.canvas);

			this._density = NativeUtility.Utility().GetScreenDensity();

			this._animationManager = new AnimationManager(this.ContextId);
			this._animationManager.Delegate = this;

			this._lastSnapshot = this.CreateNewSnapshot(true);
		}

		protected virtual void CanvasClicked(double x, double y)
		{
			if (this._viewClickedAction != null)
			{
				this._viewClickedAction(x, y);
			}
		}

		protected virtual void AttachCanvas(ChartCanvasView canvas)
		{
			this.AddSubview(canvas);
		}

		protected virtual void MeasureCanvas(ChartCanvasView canvas, double x, double y, double w, double h)
		{
			this.MeasureView(canvas, 0, 0, w, h);
		}

		/// <summary>
		/// Only one click action is kept; a later call replaces the earlier one.
		/// </summary>
		public void AddViewClicked(PointExecutionBlock action)
		{
			this._viewClickedAction = action;
		}

		/// <summary>
		/// Update runs with rendering forced off so the canvas only receives the new snapshot, then
		/// the flag is restored. If rendering was already skipped, the canvas is not measured
		/// either.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			bool prevSkipRender = this._skipRender;
			this._skipRender = true;
			this.Update(false);
			this._skipRender = prevSkipRender;

			// measure AFTER the update, because the adornments were just changed, and this affects
			// the way the canvas is measured
			if (this._skipRender == false)
			{
				this.MeasureCanvas(canvas, 0, 0, w, h);
			}
		}

		protected virtual NativeRect ResolveScale()
		{
			return this.canvas.Scale;
		}

		public virtual void SetZoomType(ZoomType zoomType)
		{
		}

		public virtual float GetMaximumZoomScale(SnapshotBase snapshot)
		{
			return 1;
		}

		public virtual void Update(bool async)
		{
			this._lastSnapshot.Width = (float)this.CurrentWidth;
			this._lastSnapshot.Height = (float)this.CurrentHeight;
			this._lastSnapshot.scale = this.ResolveScale();
			this._lastSnapshot.Invalidate();

			// A running animation is stopped and completed first. That reports true to its
			// callback and clears the from, to and animated snapshots before the new state is
			// pushed.
			if (this._isAnimating)
			{
				this._animationManager.stop();
				this.AnimationManagerCompleted();
			}

			// The canvas receives a separate snapshot object, so later property changes on
			// _lastSnapshot do not alter it.
			SnapshotBase snapshot = this.CreateNewSnapshot(false);
			this._lastSnapshot.CopyTo(snapshot);
			if (!this._skipRender)
			{
				this.canvas.RenderSnapshot(async, snapshot);
			}
			else
			{
				this.canvas.UpdateSnapshot(snapshot);
			}
		}

		protected virtual void NewSnapshotAvailable(SnapshotBase snapshot)
		{
			this.canvas.RenderSnapshot(true, snapshot);
		}

		public SnapshotBase GetSnapshotCopy()
		{
			SnapshotBase copy = this.CreateNewSnapshot(false);
			this._lastSnapshot.CopyTo(copy);
			return copy;
		}

		/// <summary>
		/// With no animation in progress, this returns a snapshot made with setDefaults false that
		/// holds no copied state.
		/// </summary>
		public SnapshotBase GetAnimatedSnapshotCopy()
		{
			SnapshotBase copy = this.CreateNewSnapshot(false);

			if (this._animatedSnapshot != null)
			{
				this._animatedSnapshot.CopyTo(copy);
			}

			return copy;
		}

		public bool IsAnimating()
		{
			return this._isAnimating;
		}

		protected virtual SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			return new SnapshotBase(this.ContextId, setDefaults);
		}

		public virtual void OnLongPress(NativePoint location, GestureState state)
		{

		}

		public virtual void OnTap(NativePoint location)
		{

		}

		public virtual void OnDrag(NativePoint location)
		{

		}

		public virtual CPList GetItemsAtPoint(float x, float y)
		{
			return null;
		}

		protected virtual float GetScrollableAreaX()
		{
			return this._lastSnapshot.canvasFrameX;
		}

		protected virtual float GetScrollableAreaY()
		{
			return this._lastSnapshot.canvasFrameY;
		}

		protected virtual float GetScrollableAreaWidth()
		{
			return this._lastSnapshot.canvasFrameWidth;
		}

		protected virtual float GetScrollableAreaHeight()
		{
			return this._lastSnapshot.canvasFrameHeight;
		}

		public virtual void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			// this method should be overridden in subclasses where needed.
		}

		protected void AnimateInternal(SnapshotBase from, SnapshotBase to, double duration, ExecutionBoolBlock completed)
		{
			// changes between chart types mean that we can't have two simultaneous transitions
			this._isAnimating = true;
			// A previous animation still playing is stopped and its callback is given false, so
			// each callback runs once.
			if (this._animationManager.isPlaying())
			{
				this._animationManager.stop();

				if (this._animationCompleted != null)
				{
					this._animationCompleted(false);
					this._animationCompleted = null;
				}
			}

			this._toSnapshot = to;

			// Mid-animation, the new animation starts from the last interpolated state, which is
			// copied into the existing _fromSnapshot; otherwise from is used as given.
			if (this._animatedSnapshot == null)
			{
				this._fromSnapshot = from;
			}
			else
			{
				this._animatedSnapshot.CopyTo(this._fromSnapshot);
			}

			this._animationCompleted = completed;

			// set up animation manager
			this._animationManager.duration = duration;

			// subclasses should override this function to prepare transitions on the snapshot
			this.InitializeSnapshotTransition(this._fromSnapshot, to);
			this._animationManager.start();
		}

		public void AnimationManagerTick(double tick)
		{
			// A new snapshot is made each tick, so the one handed to NewSnapshotAvailable on the
			// previous tick is not modified.
			this._animatedSnapshot = this.CreateNewSnapshot(false);

			// _lastSnapshot carries the latest size and scale from Update, so the target adopts
			// them and recalculates through Invalidate.
			if (this._toSnapshot.Width != this._lastSnapshot.Width ||
				this._toSnapshot.Height != this._lastSnapshot.Height ||
				this._toSnapshot.scale.X != this._lastSnapshot.scale.X ||
				this._toSnapshot.scale.Y != this._lastSnapshot.scale.Y ||
				this._toSnapshot.scale.Width != this._lastSnapshot.scale.Width ||
				this._toSnapshot.scale.Height != this._lastSnapshot.scale.Height)
			{
				// scale, width, or height changed while animating.  We need to make sure that all transition asccurately
				this._toSnapshot.scale = this._lastSnapshot.scale;
				this._toSnapshot.Width = this._lastSnapshot.Width;
				this._toSnapshot.Height = this._lastSnapshot.Height;
				this._toSnapshot.Invalidate();
			}

			this._toSnapshot.CopyTo(this._animatedSnapshot);
			// tick is the progress passed as percent to Transition, which overwrites the copied
			// target values with interpolated ones.
			this._fromSnapshot.Transition(this._animatedSnapshot, tick);

			if (this._skipRender == false)
			{
				this.NewSnapshotAvailable(this._animatedSnapshot);
			}
		}

		public void AnimationManagerCompleted()
		{
			this._animatedSnapshot = this._fromSnapshot = this._toSnapshot = null;
	
			this._isAnimating = false;

			if (this._animationCompleted != null)
			{
				// The callback is cleared before it runs, so a callback that starts another
				// animation keeps its new callback.
				ExecutionBoolBlock blk = this._animationCompleted;
				this._animationCompleted = null;
				blk(true);
			}
		}

		public override void Disable()
		{
			base.Disable();
			this.canvas.Disable();
		}

		public override void Enable()
		{
			base.Enable();
			this.canvas.Enable();
		}
	}
}
