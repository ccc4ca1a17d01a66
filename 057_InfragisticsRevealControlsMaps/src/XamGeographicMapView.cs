/*
 * Provides the map-specific layer over the series viewer view. It shows the map's
 * BackgroundContent in the plot area background and turns zoombars off. It also reports a viewport
 * from the render size and ties the background imagery to the map's window.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Maps
{
	public class XamGeographicMapView : SeriesViewerView
	{
		public XamGeographicMapView(XamGeographicMap model) : base(model)
		{
			MapModel = model;
		}

		// privates/internals
		protected XamGeographicMap MapModel
		{
			get;
			set;
		}

		public override void OnTemplateProvided()
		{
			base.OnTemplateProvided();

			// The presenter comes from the template, so this binding is made only after the base
			// template handling.
			PlotAreaBackgroundPresenter.SetBinding(ContentPresenter.ContentProperty, new Binding("BackgroundContent") { Source = Model });
		}

		protected override bool ZoombarsSupported()
		{
			return false;
		}

		internal void PixelScalingRatioChanged(object actualPixelScalingRatio)
		{
		}

		public Rect GetViewport()
		{
			// The origin is fixed at 0,0. A map rendered at 800 by 600 gives Rect(0, 0, 800, 600).
			return new Rect(0d, 0d, this.MapModel.RenderSize.Width, this.MapModel.RenderSize.Height);
		}

		internal void BackgroundContentNeedsRefresh()
		{
			if(MapModel.BackgroundImagery != null)
				MapModel.BackgroundImagery.NeedsRefresh();
		}

		internal void ActualWindowRectUpdated(Rect actualWindowRect)
		{
		}

		internal void OnBackgroundImageryProvided(GeographicMapImagery oldImagery, GeographicMapImagery newImagery)
		{
			// The imagery's WindowRect follows the map's ActualWindowRect from then on. When there
			// is no imagery, nothing is bound.
			if (MapModel.BackgroundImagery != null)
				MapModel.BackgroundImagery.SetBinding(GeographicMapImagery.WindowRectProperty, new System.Windows.Data.Binding("ActualWindowRect") { Source = MapModel });
		}

		public void TilesDirty()
		{
		}
	}
}
