/*
 * Draws a circular progress ring from the top (-90°). In determinate mode the arc sweeps 360
 * degrees times the progress. In indeterminate mode it draws a 40° arc whose end follows the
 * animation tick, and AnimationComplete restarts the animation until the view is unloaded, so it
 * loops.
 */
using System;
using System.CodeDom.Compiler;

namespace Infragistics {
	public class ProgressView : AnimatableDrawingView {
		
		
		private double _progress;
		
		
		private double _indeterminateProgress;
		
		
		private bool _isIndeterminate;
		
		
		public int ProgressColor;
		
		
		public ProgressView(string contextId, bool isIndeterminate) : 
				base(contextId) {
			this._isIndeterminate = isIndeterminate;
			this.ProgressColor = CurrentTheme.AccentColor.Color;
		}
		
		
		public override AnimationType AnimationType {
			get {
				return AnimationType.Progress;
			}
		}
		
		
		/// <summary>
		/// A positive value switches to determinate and a negative one to indeterminate; zero keeps
		/// the current mode.
		/// </summary>
		public void UpdateProgress(double progress) {
			if ((progress > 0)) {
				this._isIndeterminate = false;
			}
			else if ((progress < 0)) {
				this._isIndeterminate = true;
			}
			this._progress = progress;
		}
		
		
		public override double AnimationDuration() {
			return 750;
		}
		
		
		/// <summary>
		/// Draw uses the tick as the fraction of a turn for the indeterminate arc.
		/// </summary>
		public override void Tick(double tick) {
			this._indeterminateProgress = tick;
		}
		
		
		public override void AnimationComplete() {
			if (!this.IsUnloaded) {
				this.Start();
			}
		}
		
		
		/// <summary>
		/// Progress 0.25 ends the arc at 0°, and an indeterminate arc then starts at -40°. The ring
		/// is 2 units thick: at minDimen 40 the inner ratio is 1 - 2/20 = 0.9, never below 0.5.
		/// </summary>
		public override void Draw(CanvasContext canvas, double w, double h, object info) {
			double raw = this._isIndeterminate ? this._indeterminateProgress : this._progress;
			float minDimen = ((float)(System.Math.Min(w, h)));
			float progressStart = -90f;
			float progressEnd = ((float)((progressStart + (360 * raw))));
			if (this._isIndeterminate) {
				progressStart = progressEnd - 40;
			}
			float barWidth = 2;
			float innerHeightRatio = System.Math.Max(0.5f, 1 - barWidth / (minDimen / 2));
			this.DrawSlice(canvas, ((float)(w / 2 - minDimen / 2)), ((float)(h / 2 - minDimen / 2)), minDimen, minDimen, progressStart, progressEnd, innerHeightRatio, 1, this.ProgressColor, 0, 0);
		}
		
		
		public override void Unload() {
			this.Stop();
			base.Unload();
		}
	}
}
