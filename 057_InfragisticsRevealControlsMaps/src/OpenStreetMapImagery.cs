using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;

using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Maps;

namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// An implementation of <see cref="GeographicMapImagery"/> that gets its imagery from OpenStreetMap.
	/// </summary>
	[WidgetModule("GeographicMap")]
	[TSWidget]
	public class OpenStreetMapImagery : GeographicMapImagery
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="OpenStreetMapImagery"/> class.
		/// </summary>
		public OpenStreetMapImagery()
			: base(new OpenStreetMapTileSource())
		{
		}

		/// <summary>
		/// Identifies the TilePath dependency property.
		/// </summary>
		public static readonly DependencyProperty TilePathProperty = DependencyProperty.Register(TilePathPropertyName, typeof(string), typeof(OpenStreetMapImagery),
			new PropertyMetadata(null, OnTilePathChanged));

		internal const string TilePathPropertyName = "TilePath";

		/// <summary>
		/// Gets or sets the tile path. Setting only a portion of the URL allows the use of OpenStreetMap tiles
		/// instead of Google tiles and the URL will load the appropriate map imagery. For example, OpenCycleMap
		/// users can set the TilePath="http://tile.opencyclemap.org/cycle/" and get their tiles.
		/// </summary>
		/// <value>The path of the tile.</value>
		public string TilePath
		{
			get { return (string)this.GetValue(TilePathProperty); }
			set { this.SetValue(TilePathProperty, value); }
		}

		/// <summary>
		/// The cast uses "as", so this handler only works when registered for OpenStreetMapImagery
		/// instances; any other owner would give a null reference here.
		/// </summary>
		static void OnTilePathChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			(d as OpenStreetMapImagery).OnPropertyChanged(TilePathPropertyName, e.OldValue, e.NewValue);
		}

		private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// Only a TilePath change pushes the new URL into the tile source and marks the view
			// for a refresh; every property change, including this one, is still reported through
			// OnPropertyUpdated afterwards.
			if (propertyName == TilePathPropertyName)
			{
                ((OpenStreetMapTileSource)this.TileSource).SetTilePathUrl(newValue == null ? null : (string)newValue);
				// The refresh comes after the tile source has its new path, so the next redraw
				// requests tiles from the updated address.
				this.View.NeedsRefresh();
			}
			this.OnPropertyUpdated(propertyName, oldValue, newValue);
		}
	}
}
