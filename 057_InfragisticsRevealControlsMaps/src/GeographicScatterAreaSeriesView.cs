/*
 * Extends the triangulating view for a geographic scatter area series. It binds ColorMemberPath
 * and Brush to the hosted scatter area series and copies ColorScale by assignment. Once the
 * template arrives, it also hands the model's root image to the hosted series.
 */
using Infragistics.Reveal.Controls.Charts;

namespace Infragistics.Reveal.Controls.Maps
{	
	class GeographicScatterAreaSeriesView : GeographicXYTriangulatingSeriesView
	{
		public GeographicScatterAreaSeriesView(GeographicScatterAreaSeries model) : base(model)
		{
			GeographicScatterAreaModel = model;
		}

		// privates/internals
		private GeographicScatterAreaSeries GeographicScatterAreaModel
		{
			get;
			set;
		}

		protected override void OnTemplateProvided()
		{
			base.OnTemplateProvided();
			// This runs after the template is applied. Both null checks let it pass when there is
			// no model or no hosted series yet.
			if (GeographicScatterAreaModel != null && GeographicScatterAreaModel.HostedSeries != null)
				(GeographicScatterAreaModel.HostedSeries as ScatterAreaSeries).AttachImage(GeographicScatterAreaModel.RootImage);
		}

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();
			GeographicScatterAreaModel.HostedSeries.SetBinding(ScatterAreaSeries.ColorMemberPathProperty, new System.Windows.Data.Binding("ColorMemberPath") { Source = GeographicScatterAreaModel });
			if(GeographicScatterAreaModel.HostedScatterAreaSeries != null)
				GeographicScatterAreaModel.HostedScatterAreaSeries.ColorScale = GeographicScatterAreaModel.ColorScale;
			GeographicScatterAreaModel.HostedSeries.SetBinding(Series.BrushProperty, new System.Windows.Data.Binding("Brush") { Source = GeographicScatterAreaModel });
		}


		internal void ColorMemberPathUpdated()
		{
		}

		/// <summary>
		/// ColorScale is not bound, so each change must be copied here. Without a hosted scatter
		/// area series the change is skipped, and OnHostedSeriesUpdated copies the current value
		/// later.
		/// </summary>
		internal void ColorScaleUpdated()
		{
			if(GeographicScatterAreaModel.HostedScatterAreaSeries != null)
				GeographicScatterAreaModel.HostedScatterAreaSeries.ColorScale = GeographicScatterAreaModel.ColorScale;
		}
	}
}
