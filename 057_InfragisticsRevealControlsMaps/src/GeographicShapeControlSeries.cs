/*
 * Defines a geographic shape series that draws its shapes as controls, styled through ShapeStyle
 * or ShapeStyleSelector. It hosts a ScatterControlSeries and creates a
 * GeographicShapeControlSeriesView, which it keeps in ShapeControlView once the base reports the
 * view created. Changing either style property raises a notice under its name constant, and
 * PropertyUpdatedOverride routes that name to the matching view method.
 */
using Infragistics.Reveal.Controls.Charts;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Shapes;

namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Shape Control Series for XamGeographicMap
	/// </summary>
	[StyleTypedProperty(Property = "ShapeStyle", StyleTargetType = typeof(Path))]
	public class GeographicShapeControlSeries : GeographicShapeSeriesBase
	{
		public GeographicShapeControlSeries()
		{
			// WPF looks up the default template under this type's key instead of the base series'
			// key.
			this.DefaultStyleKey = typeof(GeographicShapeControlSeries);
		}

		// overrides
		public override bool IsShapeControl
		{
			get
			{
				return true;
			}
		}

		protected override Series CreateSeries()
		{
			return new ScatterControlSeries();
		}

		protected override SeriesView CreateView()
		{
			return new GeographicShapeControlSeriesView(this);
		}

		protected override void OnViewCreated(SeriesView view)
		{
			base.OnViewCreated(view);

			// The cast expects the view returned by CreateView. PropertyUpdatedOverride relies on
			// this field being set before any style property changes.
			ShapeControlView = (GeographicShapeControlSeriesView)view;
		}

		// internals
		internal GeographicShapeControlSeriesView ShapeControlView
		{
			get;
			set;
		}

		// ShapeStyleSelector public DP
		internal const string ShapeStyleSelectorPropertyName = "ShapeStyleSelector";
		/// <summary>
		/// Both style properties default to null. Their change callbacks pass the same name
		/// constants that PropertyUpdatedOverride compares against, so the two sides stay matched.
		/// </summary>
		public StyleSelector ShapeStyleSelector
		{
			get
			{
				return (StyleSelector)this.GetValue(ShapeStyleSelectorProperty);
			}
			set
			{
				this.SetValue(ShapeStyleSelectorProperty, value);
			}
		}

		/// Identifies the ShapeStyleSelector dependency property.
		public static readonly DependencyProperty ShapeStyleSelectorProperty =
			DependencyProperty.Register(ShapeStyleSelectorPropertyName, typeof(StyleSelector), typeof(GeographicShapeControlSeries), new PropertyMetadata(null, (sender, e) =>
			{
				((GeographicShapeControlSeries)sender).RaisePropertyChanged(ShapeStyleSelectorPropertyName, e.OldValue, e.NewValue);
			})
		);

		// ShapeStyle public DP
		internal const string ShapeStylePropertyName = "ShapeStyle";
		public Style ShapeStyle
		{
			get
			{
				return (Style)this.GetValue(ShapeStyleProperty);
			}
			set
			{
				this.SetValue(ShapeStyleProperty, value);
			}
		}

		/// Identifies the ShapeStyle dependency property.
		public static readonly DependencyProperty ShapeStyleProperty =
			DependencyProperty.Register(ShapeStylePropertyName, typeof(Style), typeof(GeographicShapeControlSeries), new PropertyMetadata(null, (sender, e) =>
			{
				((GeographicShapeControlSeries)sender).RaisePropertyChanged(ShapeStylePropertyName, e.OldValue, e.NewValue);
			})
		);

		protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
		{
			base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

			// The base runs first so inherited properties are handled. Property names other than
			// these two reach no view method.
			if (propertyName == ShapeStyleSelectorPropertyName)
			{
				ShapeControlView.ShapeStyleSelectorUpdated();
			}
			else if (propertyName == ShapeStylePropertyName)
			{
				ShapeControlView.ShapeStyleUpdated();
			}
		}
	}
}
