/*
 * Hosts a ProgressDisplayView on a transparent background, inset on every side by ContentPadding,
 * and passes Start and Stop through to it. Unload detaches the inner view and clears the field, so
 * Start, Stop and SizeChanged must not be called afterwards.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPPopupProgressView : CPViewBase
    {
        private ProgressDisplayView _progressView;
        private double _contentPadding;


        public CPPopupProgressView(string contextId, bool isIndeterminate, String labelText, ExecutionBlock cancelBlock)
          : base(contextId)
        {
            this._contentPadding = CurrentTheme.Padding3;

            this._progressView = new ProgressDisplayView(contextId, isIndeterminate, labelText, cancelBlock);
            this.AddSubview(this._progressView);
            // All four color components are zero, so the background is fully transparent.
            this.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
        }

        /// <summary>
        /// A new value takes effect only at the next SizeChanged.
        /// </summary>
        public double ContentPadding
        {
            get { return this._contentPadding; }
            set { this._contentPadding = value; }
        }
        public void Start()
        {
            this._progressView.Start();
        }

        public void Stop()
        {
            this._progressView.Stop();
        }

        public override void Unload()
        {
            this.RemoveSubview(this._progressView);
            this._progressView = null;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // For example, with a padding of 8 in a 200x100 view, the progress view sits at (8,8)
            // with a size of 184x84.
            this.MeasureView(this._progressView, this._contentPadding, this._contentPadding, w - this._contentPadding * 2, h - this._contentPadding * 2);
        }
    }
}
