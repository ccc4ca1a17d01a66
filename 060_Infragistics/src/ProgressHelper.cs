/*
 * Keeps one progress overlay per context on a parent view. The static methods resolve the helper
 * for a context from CPContextManager under ContextManagerKey and forward to Show or Hide. Show
 * covers the parent with a container, centres a ProgressDisplayView in it, starts it, and
 * registers a size listener that re-centres it on each resize. Hide stops it and, after an
 * optional fade, FinishHide removes the container and unregisters the listener. Showing again
 * while visible first hides the current overlay without animation.
 */
using System;
using System.CodeDom.Compiler;
using Core.NetStandard;

namespace Infragistics {
	public class ProgressHelper {
		
		
		private string _contextId;
		
		
		private string _label;
		
		
		public const string ContextManagerKey = "ProgressHelper";
		
		
		private CPViewBase _progressContainer;
		
		
		private ProgressDisplayView _progress;
		
		
		/// <summary>
		/// Kept so FinishHide can unregister the same listener instance it registered.
		/// </summary>
		private SizeChangeBlock _block;
		
		
		public string ContextId {
			get {
				return this._contextId;
			}
		}
		
		
		public ProgressHelper(string contextId) {
			this._contextId = contextId;
		}
		
		
		public static ProgressHelper Helper(string contextId) {
			return ((ProgressHelper)(CPContextManager.ResolveManager(contextId, ProgressHelper.ContextManagerKey)));
		}
		
		
		public static void ShowProgress(CPViewBase parent) {
			ProgressHelper.ShowProgress(parent, null, null, false, true);
		}
        
        /// <summary>
        /// The label serves both as the display text and as the accessibility name. The helper is
        /// returned so the caller can feed UpdateProgress.
        /// </summary>
        public static ProgressHelper ShowProgress(CPViewBase parent, string label, ExecutionBlock cancelBlock, bool disabledStyleBackground, bool isIndeterminate) {
			ProgressHelper helper = ProgressHelper.Helper(parent.ContextId);
			helper._label = label;
			helper.Show(parent, helper._label, cancelBlock, disabledStyleBackground, isIndeterminate, label);
			return helper;
		}
		
		
		public static void HideProgress(CPViewBase parent, bool animate) {
			ProgressHelper.Helper(parent.ContextId).Hide(parent, animate);
		}
		
		
		/// <summary>
		/// A null parent matches whatever parent the overlay is currently on.
		/// </summary>
		public static void ForceHide(string contextId) {
			ProgressHelper.Helper(contextId).Hide(null, false);
		}
		
		
		/// <summary>
		/// Needs an overlay that is showing; _progress is null before Show and after FinishHide.
		/// </summary>
		public void UpdateProgress(double p) {
			this._progress.UpdateProgress(p);
		}
		
		
		private void Show(CPViewBase parent, string label, ExecutionBlock cancelBlock, bool disabledStyleBackground, bool isIndeterminate) {
			this.Show(parent, label, cancelBlock, disabledStyleBackground, isIndeterminate, null);
		}
		
		
		private void Show(CPViewBase parent, string label, ExecutionBlock cancelBlock, bool disabledStyleBackground, bool isIndeterminate, string accessibilityName) {
			if ((this._progress != null)) {
				// Without animation Hide calls FinishHide at once, so _progress becomes null and
				// the block below builds a fresh overlay.
				this.Hide(((CPViewBase)(this._progressContainer.GetParent())), false);
			}
			if ((this._progress == null)) {
				this._progressContainer = new CPViewBase(parent.ContextId);
				if (disabledStyleBackground) {
					this._progressContainer.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CreateColor(100, 0, 0, 0)));
				}
				else {
					this._progressContainer.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.CreateColor(0, 0, 0, 0)));
				}
				parent.AddSubview(this._progressContainer);
				this._progress = new ProgressDisplayView(parent.ContextId, isIndeterminate, label, cancelBlock);
				if ((accessibilityName != null)) {
					UIUtility.SetAccessibilityName(this._progress, "progressIndicator", accessibilityName);
				}
				this._progressContainer.AddSubview(this._progress);
				this._progress.Start();
				this._block = new SizeChangeBlock(((w, h) => {
					this.SizeChanged(w, h);
				}));
				parent.RegisterSizeChangedListener(this._block);
				// If the parent already has a size, lay out now instead of waiting for its next
				// size change.
				if ((parent.CurrentWidth != 0)) {
					this.SizeChanged(parent.CurrentWidth, parent.CurrentHeight);
				}
			}
		}
		
		
		/// <summary>
		/// Without a label the circle's side is a quarter of the smaller dimension, capped at
		/// Densify(100) and truncated: w=400, h=800 gives 100 at (150, 350) if the cap is not
		/// lower. With a label the pill is Densify(40) high and as wide as CalculateWidth gives,
		/// centred. The container is then stretched over the whole parent.
		/// </summary>
		private void SizeChanged(double w, double h) {
			if ((this._progressContainer != null)) {
				if (((this._label == null) 
							|| this._label.Equals(""))) {
					double minDimen = ((int)(System.Math.Min(((double)(System.Math.Min(w, h))) * 0.25, NativeUIUtility.Utility().Densify(100))));
					this._progressContainer.MeasureView(this._progress, ((double)((w / 2) 
									- ((minDimen / 2)))), ((double)((h / 2) 
									- ((minDimen / 2)))), minDimen, minDimen);
                } else {
					double progressSize = NativeUIUtility.Utility().Densify(40);
					double length = this._progress.CalculateWidth(progressSize);
					this._progressContainer.MeasureView(this._progress, ((double)((w / 2) 
									- ((length / 2)))), ((double)((h / 2) 
									- ((progressSize / 2)))), length, progressSize);
				}
				((CPViewBase)(this._progressContainer.GetParent())).MeasureView(this._progressContainer, 0, 0, w, h, 1);
			}
		}
		
		
		/// <summary>
		/// Acts only when parent is null or is the overlay's current parent. The fade runs only if
		/// that parent has a nonzero size; otherwise removal is immediate.
		/// </summary>
		private void Hide(CPViewBase parent, bool animate) {
			if ((this._progress != null)) {
				CPViewBase currentParent = ((CPViewBase)(this._progressContainer.GetParent()));
				if (((parent == null) 
							|| (currentParent == parent))) {
					this._progress.Stop();
					if ((animate 
								&& ((currentParent != null) 
								&& ((currentParent.CurrentWidth > 0) 
								&& (currentParent.CurrentHeight > 0))))) {
						CPViewBase fadingContainer = this._progressContainer;
						currentParent.Animate(0.45, new ExecutionBlock(() => {
									currentParent.MeasureView(fadingContainer, 0, 0, currentParent.CurrentWidth, currentParent.CurrentHeight, 0);
								}), new ExecutionBoolBlock((finished) => {
									// A Show during the fade may already have removed this
									// container and made a new one; this check keeps the
									// completion from removing the new overlay.
									if ((this._progressContainer == fadingContainer)) {
										this.FinishHide();
									}
								}));
					}
					else {
						this.FinishHide();
					}
				}
			}
		}
		
		
		/// <summary>
		/// The null check makes a repeated call a no-op.
		/// </summary>
		private void FinishHide() {
			if ((this._progressContainer != null)) {
				CPViewBase currentParent = ((CPViewBase)(this._progressContainer.GetParent()));
				currentParent.RemoveSubview(this._progressContainer);
				this._progress = null;
				this._progressContainer = null;
				currentParent.UnregisterSizeChangedListener(this._block);
			}
		}
	}
}
