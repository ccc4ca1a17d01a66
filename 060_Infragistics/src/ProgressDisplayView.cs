/*
 * A pill-shaped progress widget: a circular ProgressView at the left end, an optional text label
 * to its right, an optional centred percentage label, and a cancel button over the circle, all
 * inside a clipped content view. Start puts off the animation until the view has a nonzero width
 * and height, and SizeChanged runs that pending start once layout arrives. CalculateWidth lets a
 * host size the view from a chosen height before layout. UpdateProgress forwards each value to the
 * ProgressView and, when numeric display is on, refreshes the percent text and asks for a new
 * layout.
 */
using System;
using System.CodeDom.Compiler;

namespace Infragistics {
	public class ProgressDisplayView : CPView {
		
		
		private ProgressView _progress;
		
		
		private CPView _contentView;
		
		
		private CPLabel _label;
		
		
		private CPLabel _numericProgressLabel;
		
		
		private CPIconLabelButton _cancelButton;
		
		
		private string _labelText;
		
		
		private ExecutionBlock _cancelBlock;
		
		
		private bool _displayNumericProgress;
		
		
		/// <summary>
		/// Set once OverrideTextColor is assigned; it is read only when the numeric label is
		/// created, so a later assignment does not recolour a label that already exists.
		/// </summary>
		private bool _hasOverrideTextColor;
		
		
		private System.Windows.Media.Color _overrideTextColor;
		
		
		/// <summary>
		/// Set by Start while the view has no size; cleared by Stop, Unload, or SizeChanged when it
		/// performs the start. IsActive counts it as active.
		/// </summary>
		private bool _needsToStartWhenSizeIsSet;
		
		
		/// <summary>
		/// Uses CPTheme.ButtonGuideStyleSmall as the cancel button's sizing guide.
		/// </summary>
		public ProgressDisplayView(string contextId, bool isIndeterminate, string labelText, ExecutionBlock cancelBlock) : 
				this(contextId, isIndeterminate, labelText, CPTheme.ButtonGuideStyleSmall, cancelBlock) {
		}
		
		/// <summary>
		/// Starts at -1 so that the first UpdateProgress with any value from 0 to 1 counts as a
		/// change and writes the percent text.
		/// </summary>
		private double _lastProgress = -1;
		
		
        public ProgressDisplayView(string contextId, bool isIndeterminate, string labelText, string cancelButtonSizingGuide, ExecutionBlock cancelBlock) : 
				base(contextId) {
			this.SetupProgress(isIndeterminate, labelText, cancelButtonSizingGuide, cancelBlock);
		}
		
		
		/// <summary>
		/// The progress circle, label and cancel button go into _contentView, which clips to its
		/// bounds, so the rounded corners set in SizeChanged also clip them.
		/// </summary>
		private void SetupProgress(bool isIndeterminate, string labelText, string cancelButtonSizingGuide, ExecutionBlock cancelBlock) {
			this._labelText = labelText;
			this._cancelBlock = cancelBlock;
			this.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			this._contentView = new CPView(this.ContextId);
			this._contentView.ClipToBounds = true;
			this._contentView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			this.AddSubview(this._contentView);
			this._progress = new ProgressView(this.ContextId, isIndeterminate);
			this._contentView.AddSubview(this._progress);
			this._label = new CPLabel(this.ContextId);
			this._label.SetText(this._labelText);
			this._label.SetTextColor(CurrentTheme.ForegroundColor.Native);
			this._contentView.AddSubview(this._label);
			this._cancelButton = new CPIconLabelButton(this.ContextId, cancelButtonSizingGuide, CPIconButtonStyle.Standard);
			this._cancelButton.IsFocusable = false;
			this._cancelButton.SetIcon(UIPathIcons.Icons().GetEMCloseIcon());
			// Clicking the button runs Cancel, which invokes the cancel block and then stops the
			// animation.
			this._cancelButton.AddClickHandler(new PointExecutionBlock((x, y) => {
						this.Cancel();
					}));
			UIUtility.SetAccessibilityName(this._cancelButton, "button_progressView_cancel");
			// The button shows only when a cancel block exists; SetCancelBlock keeps this in step
			// when the block changes.
			this._cancelButton.IsHidden = (this._cancelBlock == null);
			this._contentView.AddSubview(this._cancelButton);
			CurrentTheme.ApplyProgressShadowToView(this);
			UIUtility.SetAccessibilityName(this._progress, "progressView");
			UIUtility.SetAccessibilityName(this._contentView, "progressContentView");
		}
		
		
		public void SetLabelText(string labelText) {
			this._labelText = labelText;
			this._label.SetText(this._labelText);
		}
		
		
		public System.Windows.Media.Color OverrideTextColor {
			get {
				return this._overrideTextColor;
			}
			set {
				this._hasOverrideTextColor = true;
				this._overrideTextColor = value;
			}
		}
		
		
		/// <summary>
		/// The numeric label is created once on first enable and never removed; turning the display
		/// off only skips its layout and text updates.
		/// </summary>
		public void SetDisplayNumericProgress(bool show) {
			this._displayNumericProgress = show;
			if ((this._displayNumericProgress 
						&& (this._numericProgressLabel == null))) {
				this._numericProgressLabel = new CPLabel(this.ContextId);
				System.Windows.Media.Color color = (this._hasOverrideTextColor ? this.OverrideTextColor : CurrentTheme.ForegroundColor.Native);
				this._numericProgressLabel.SetTextColor(color);
				this._contentView.AddSubview(this._numericProgressLabel);
			}
		}
		
		
		public void SetCancelBlock(ExecutionBlock cancelAction) {
			this._cancelBlock = cancelAction;
			this._cancelButton.IsHidden = (this._cancelBlock == null);
		}
		
		
		public void SetColors(int bgColor, int progressColor) {
			this._progress.ProgressColor = progressColor;
			this._contentView.SetBackgroundColor(ColorUtility.ConvertToNative(bgColor));
			this.SetBackgroundColor(ColorUtility.ConvertToNative(bgColor));
		}
		
		
		private void Cancel() {
			if ((this._cancelBlock != null)) {
				this._cancelBlock.Invoke();
			}
			this.Stop();
		}
		
		
		/// <summary>
		/// True while a start is pending for a size or while the ProgressView is animating.
		/// </summary>
		public bool IsActive {
			get {
				return (this._needsToStartWhenSizeIsSet 
							|| this._progress.IsCurrentlyAnimating);
			}
		}
		
		
		/// <summary>
		/// A zero-sized view cannot show the animation yet, so the start is recorded and performed
		/// by SizeChanged.
		/// </summary>
		public void Start() {
			if (((this.CurrentHeight > 0) 
						&& (this.CurrentWidth > 0))) {
				this._needsToStartWhenSizeIsSet = false;
				this._progress.Start();
			}
			else {
				this._needsToStartWhenSizeIsSet = true;
			}
		}
		
		
		public void Stop() {
			this._needsToStartWhenSizeIsSet = false;
			this._progress.Stop();
		}
		
		
		/// <summary>
		/// Percent text is truncated, not rounded: 0.456 gives (int)45.6 = 45, shown as "45%". An
		/// unchanged value skips the text update and the relayout.
		/// </summary>
		public void UpdateProgress(double progress) {
			this._progress.UpdateProgress(progress);
			if ((this._displayNumericProgress 
						&& (this._lastProgress != progress))) {
				this._lastProgress = progress;
				int progressInt = ((int)(this._lastProgress * 100));
				this._numericProgressLabel.SetText(((string)((progressInt + "%"))));
				this.TriggerSizeChanged();
			}
		}
		
		
		/// <summary>
		/// 40% of the height; at a height of 40 the padding is 16.
		/// </summary>
		private double CalculatePadding(double height) {
			return ((double)(height * 0.4));
		}
		
		
		/// <summary>
		/// 30% of the height, passed through Dedensify, capped at the theme's secondary font size
		/// and never below 2.
		/// </summary>
		private double CalculateFontSize(double height) {
			return System.Math.Max(System.Math.Min(NativeUIUtility.Utility().Dedensify(((double)(height * 0.3))), ((double)(CurrentTheme.FontSizeSecondary))), 2);
		}
		
		
		private double CalculateNumericDisplayFontSize(double height) {
			return System.Math.Max(System.Math.Min(NativeUIUtility.Utility().Dedensify(((double)(height * 0.3))), ((double)(CurrentTheme.FontSizeBody))), 2);
		}
		
		
		/// <summary>
		/// Width is circle + padding + label + padding: at height 40 with a 100-wide label, 40 + 16
		/// + 100 + 16 = 172. Without label text it is just the square circle, height by height.
		/// </summary>
		public double CalculateWidth(double height) {
			if ((this._labelText != null)) {
				this._label.SetFont(((int)(this.CalculateFontSize(height))), CurrentTheme.RegularFont);
				this._label.CalculateSizeToFit();
				return (this._label.GetCalculatedWidth() + (this.CalculatePadding(height) * 2) + height);
			}
			return height;
		}
		
		
		/// <summary>
		/// A corner radius of half the height makes the view a pill, or a circle when width equals
		/// height.
		/// </summary>
		public override void SizeChanged(double w, double h) {
			base.SizeChanged(w, h);
			this.SetCornerRadius(h / 2);
			this._contentView.SetCornerRadius(h / 2);
			this.MeasureView(this._contentView, 0, 0, w, h, 1);
			// The progress circle fills the left h-by-h square, and the cancel button is centred
			// in the same square.
			this._contentView.MeasureView(this._progress, 0, 0, h, h, 1);
			if (this._needsToStartWhenSizeIsSet) {
				this._needsToStartWhenSizeIsSet = false;
				this._progress.Start();
			}
			double buttonSize = this._cancelButton.GetCalculatedHeight();
			this._contentView.MeasureView(this._cancelButton, (h - buttonSize) / 2, (h - buttonSize) / 2, buttonSize, buttonSize, 1);
			if ((this._labelText != null)) {
				this._label.SetFont(((int)(this.CalculateFontSize(h))), CurrentTheme.RegularFont);
				this._label.CalculateSizeToFit();
				double labelHeight = this._label.GetCalculatedHeight();
				// The label starts one padding right of the circle and is centred vertically; its
				// font is recomputed here because the height may differ from the one passed to
				// CalculateWidth.
				this._contentView.MeasureView(this._label, ((double)(h + this.CalculatePadding(h))), (h - labelHeight) / 2, this._label.GetCalculatedWidth(), labelHeight, CurrentTheme.RestOpacity);
			}
			if (this._displayNumericProgress) {
				this._numericProgressLabel.SetFont(((int)(this.CalculateNumericDisplayFontSize(h))), CurrentTheme.RegularFont);
				this._numericProgressLabel.CalculateSizeToFit();
				double displayLabelHeight = this._numericProgressLabel.GetCalculatedHeight();
				double numericProgressLabelWidth = this._numericProgressLabel.GetCalculatedWidth();
				// The percentage is centred across the full width, not only within the circle.
				this._contentView.MeasureView(this._numericProgressLabel, (w - numericProgressLabelWidth) / 2, (h - displayLabelHeight) / 2, numericProgressLabelWidth, displayLabelHeight, CurrentTheme.RestOpacity);
			}
		}
		
		
		/// <summary>
		/// Clearing the pending start stops a later SizeChanged from restarting an unloaded view.
		/// </summary>
		public override void Unload() {
			this._needsToStartWhenSizeIsSet = false;
			this._progress.Unload();
			base.Unload();
		}
	}
}
