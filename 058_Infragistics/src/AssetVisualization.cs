/*
 * Shows one native asset view that fills the whole visualization. The constructor creates the view
 * and attaches it. LoadAsset gives the view the widget's asset settings and its resource stream.
 * SizeChanged stretches the view to the new bounds.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using Reveal.UI.Controls.DataVisualization;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.RestClient;
using Reveal.UI.Controls;

namespace Infragistics
{
  public class AssetVisualization : BaseVisualization
  {
    private NativeAssetView _assetView;

    public AssetVisualization(string contextId) : base(contextId)
    {
      _assetView = new NativeAssetView(contextId);
      UIUtility.SetAccessibilityName(_assetView, "assetView");
      AddSubview(_assetView);
    }

    public AssetVisualizationSettings Settings
    {
      get
      {
        // A direct cast, so it throws if the widget holds another settings type.
        return (AssetVisualizationSettings)WidgetWrapper.Widget.VisualizationSettings;
      }
    }

    public override void LoadAsset()
    {
      base.LoadAsset();

      // This check keeps the Settings cast below from throwing.
      if (WidgetWrapper.Widget.VisualizationSettings is AssetVisualizationSettings)
      {
        var resource = this.WidgetWrapper.Resource;
        _assetView.Settings = this.Settings;
        _assetView.LoadAssetFromStream(resource.Stream, resource.ContentType, resource.AssetUrl);
      }      
    }

    public override void SizeChanged(double w, double h)
    {
      base.SizeChanged(w, h);
      // Placed at the origin with the full width and height.
      MeasureView(_assetView, 0, 0, w, h);

    }
  }
}
