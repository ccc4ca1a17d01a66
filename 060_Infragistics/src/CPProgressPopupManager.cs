/*
 * Runs a progress popup that stays topmost, does not animate, takes no input, and does not hide on
 * outside clicks or after a set time. Show builds a new indeterminate ProgressDisplayView in the
 * container, colors it from the theme and starts it. LayoutPopup centers that view, as a square
 * when there is no label or as a strip 40 densified units tall sized to the label otherwise. Hide
 * does nothing. Stopping and unloading the view happens only in CleanUp.
 */
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
  public class CPProgressPopupManager : CPPopupManagerBase
  {
    private ProgressDisplayView _progressView;
    private String _labelText;
    private ExecutionBlock _cancelBlock;

    public CPProgressPopupManager(string contextId, String label, ExecutionBlock cancelBlock)
      : base(contextId)
    {
      _labelText = label;
      _cancelBlock = cancelBlock;
    }

    public override bool AcceptsInput
    {
      get { return false; }
    }

    public override bool SupportsAnimating
    {
      get { return false; }
    }

    public override bool AutoHideWhenClickingOutsideView
    {
      get { return false; }
    }

    public override bool AutoHidesAfterDuration
    {
      get { return false; }
    }

    public override bool KeepTopMost
    {
      get { return true;  }
    }

    public override void LayoutPopup(CPPopupContainerView popup, CPViewBase root, double w, double h)
    {
      base.LayoutPopup(popup, root, w, h);

      if(CPStringUtility.IsNullOrEmpty(_labelText))
      {
        // The square side is a quarter of the smaller dimension, capped at Densify(100). For
        // example, an 800x600 area gives min(150, Densify(100)).
        double gap = (int)Math.Min(Math.Min(w, h) * 0.25, NativeUIUtility.Utility().Densify(100));
       popup.MeasureView(_progressView, w / 2 - gap / 2, h / 2 - gap / 2, gap, gap);

      }
      else
      {
        double gap = NativeUIUtility.Utility().Densify(40);
        // With a label, the width is worked out from the fixed height so the text fits, and the
        // strip is centered both ways.
        double wk = _progressView.CalculateWidth(gap);
        popup.MeasureView(_progressView, w / 2 - wk / 2, h / 2 - gap / 2, wk, gap);

      }
    }

    public override void Hide()
    {

    }

    public override void CleanUp()
    {
      base.CleanUp();
      KillProgress();
    }



    /// <summary>
    /// The null check covers CleanUp being called before Show has created a view.
    /// </summary>
    private void KillProgress()
    {
      if (_progressView != null)
      {
        _progressView.Stop();
        _progressView.Unload();
      }
    }

    public override void Show(CPPopupContainerView popup)
    {
        // Each Show creates a new view. LayoutPopup reads _progressView, so it must run after
        // Show.
        _progressView = new ProgressDisplayView(ContextId, true, _labelText, _cancelBlock);
        _progressView.SetColors(CurrentTheme.ItemBackgroundColor.Color, CurrentTheme.AccentColor.Color);
      popup.AddSubview(_progressView);

      _progressView.Start();
    }
  }
}
