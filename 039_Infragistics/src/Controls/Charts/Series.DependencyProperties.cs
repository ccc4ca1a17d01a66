/*
 * Registers the dependency properties of a chart series, each with a default value and a change
 * callback. Every callback casts the sender back to Series and passes the property name, old value
 * and new value to RaisePropertyChanged, so all these changes reach listeners through that one
 * method. A few callbacks do more. The ItemsSource callback first asks the SyncLink, when one is
 * set, to release what was built for the old collection. The callbacks for the legend item
 * template, the badge template and Index rebuild an existing LegendItem through GetLegendItem.
 * Static fields also hold a counter and lookup tables that every Series instance shares.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Controls;
using Infragistics.Portable;
using Infragistics.Portable.Core;
using Infragistics.Portable.Runtime;
using Infragistics.Portable.Components;
using Infragistics.Portable.Components.Data;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Graphics.Math.Geometry;
using Infragistics.Design.DataVisualization;
using Infragistics.Portable.Graphics;
using Infragistics.Portable.Graphics.Media;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Defines the base for all series classes.
	/// </summary>
	internal abstract partial class Series : Control, IWidgetInternalObject, INotifyPropertyChanged, global::IProvidesViewport, ILegendSeries, ILegendSeriesInternal, ILegendOwner, ILegendTemplateProvider, IDataLegendSeries
	{
		#region Fields

		/// <summary>
		/// Because this counter is static, every Series instance and every derived series type
		/// share one copy for the life of the process, and it starts at zero. No member in this
		/// part of the class reads or changes it, so any code that draws numbers from it works from
		/// that single shared sequence and not from a count kept per series.
		/// </summary>
		private static int _currentUniqueIndex = 0;
		
#endregion
		
#region Members

		/// <summary>
		/// This identifier is private, so only code inside Series can reach it, but change
		/// notifications still carry the name "VisibilityProxy". It defaults to Visibility.Visible.
		/// Like every registration here, it runs once when Series is initialized, not once per
		/// instance. Defaults computed by a call are therefore fixed at that moment, such as
		/// DeviceUtils.ToPixelUnits(2.0) for Thickness and ActualThickness. Each callback passes
		/// the same string literal it was registered under. Renaming a property means changing both
		/// literals, or listeners that match on the name stop seeing it.
		/// </summary>
		private static readonly DependencyProperty VisibilityProxyProperty = DependencyProperty.Register("VisibilityProxy", typeof(Visibility), typeof(Series), new PropertyMetadata(Visibility.Visible, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("VisibilityProxy", e.OldValue, e.NewValue);
			}));
		/// <summary>
		/// This is a two-level lookup. The outer key is a string, and the inner dictionary maps a
		/// Type to a DependencyProperty, so one string can lead to a different property for each
		/// type. It is created empty during type initialization and is static, so all instances and
		/// subclasses read and write the same table. The fully qualified System.Collections.Generic
		/// names in the declaration and the short names in the initializer refer to the same
		/// generic types.
		/// </summary>
		private static System.Collections.Generic.Dictionary<string, System.Collections.Generic.Dictionary<Type, DependencyProperty>> _dpMap = new Dictionary<string, Dictionary<Type, DependencyProperty>>();
		/// <summary>
		/// This field and _toInternalMap below both map strings to strings and are static. Unlike
		/// _dpMap, they start out null rather than empty. Any code that reads them sees null until
		/// something assigns a dictionary, so a lookup made before that point must handle the null.
		/// </summary>
		private static Dictionary<string, string> _toExternalMap = null;
		private static Dictionary<string, string> _toInternalMap = null;

		#region ItemsSourceProperty

		/// <summary>
		/// Identifies the ItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemsSourceProperty = DependencyProperty.Register("ItemsSource", typeof(System.Collections.IEnumerable),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
				{
					// The callback runs on the object whose ItemsSource changed. The property is
					// registered with Series as owner, so that object is a Series or a derived
					// series, and the soft cast yields it. The next line uses the result directly
					// without a null test.
					var xaml = sender as Series;

					// When a SyncLink is set, the object tied to the previous collection is
					// released before the notification below is raised, so handlers for
					// "ItemsSource" run after the release has returned. On the first assignment
					// e.OldValue is the registered default, null, and it is passed on as null.
					// With no SyncLink, the release is skipped and only the notification is
					// raised. The explicit cast requires SyncLink to implement
					// IFastItemsSourceProvider. Only the old value is handled here; this callback
					// does nothing with the new collection beyond announcing it.
					if (xaml.SyncLink != null)
						((IFastItemsSourceProvider)xaml.SyncLink).ReleaseFastItemsSource((IEnumerable)e.OldValue);

					((Series)sender).RaisePropertyChanged("ItemsSource", e.OldValue, e.NewValue);
				}));

		#endregion //ItemsSourceProperty

		#region HighlightedItemsSourceProperty

		/// <summary>
		/// Identifies the HighlightedItemsSource dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightedItemsSourceProperty = DependencyProperty.Register("HighlightedItemsSource", typeof(System.Collections.IEnumerable),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("HighlightedItemsSource", e.OldValue, e.NewValue);
				}));

		#endregion //HighlightedItemsSourceProperty

		#region FastItemsSourceProperty
		/// <summary>
		/// This identifier is protected internal, so derived series and code in the same assembly
		/// can use it and other callers cannot. The metadata passes only a callback and no default
		/// value, unlike ItemsSource, which passes null explicitly. The same shorter form is used
		/// later for ActualLegendItemBadgeTemplate, ActualLegendItemBadgeOutline,
		/// ActualLegendItemBadgeBrush, ActualBrush, SafeActualBrush, ActualOutline, DashArray and
		/// ShadowColor. Changing ItemsSource does not set this property in the ItemsSource callback
		/// above; the two values change independently as far as these callbacks go.
		/// </summary>
		protected internal static readonly DependencyProperty FastItemsSourceProperty = DependencyProperty.Register("FastItemsSource", typeof(IFastItemsSource),
			typeof(Series), new PropertyMetadata((sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("FastItemsSource", e.OldValue, e.NewValue);
			}));
		#endregion //FastItemsSourceProperty

		#region LegendProperty

		/// <summary>
		/// Gets/sets the legend to use for this series.
		/// </summary>
		public static readonly DependencyProperty LegendProperty = DependencyProperty.Register("Legend", typeof(LegendBase),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
			{
				// A change of legend only raises a notification. Unlike the template and Index
				// callbacks, it does not rebuild LegendItem, so after the legend is swapped the
				// series keeps whatever LegendItem object it already had.
				var series = sender as Series;
				// Both the previous and the next LegendBase are passed on, and either can be null,
				// because null is the registered default and clearing the property returns to it.
				// Handlers therefore receive both the legend being left and the one being joined
				// in a single call.
				series.RaisePropertyChanged("Legend", e.OldValue, e.NewValue);
			
			}));
		#endregion //LegendProperty

		#region LegendItemVisibilityProperty

		/// <summary>
		/// Identifies the <see cref="LegendItemVisibility"/> dependency property.
		/// </summary>
		/// <seealso cref="LegendItemVisibility"/>
		public static readonly DependencyProperty LegendItemVisibilityProperty = DependencyProperty.Register("LegendItemVisibility", typeof(Visibility),
			typeof(Series), new PropertyMetadata(Visibility.Visible, (sender, e) =>
															   {
																   ((Series)sender).RaisePropertyChanged("LegendItemVisibility", e.OldValue, e.NewValue);
															   }));

		#endregion //LegendItemVisibilityProperty

		#region LegendItemBadgeTemplateProperty

		/// <summary>
		/// Identifies the <see cref="LegendItemBadgeTemplate"/> dependency property.
		/// </summary>
		/// <seealso cref="LegendItemBadgeTemplate"/>
		public static readonly DependencyProperty LegendItemBadgeTemplateProperty = DependencyProperty.Register("LegendItemBadgeTemplate", typeof(DataTemplate),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
													 {
														 // As in the ItemsSource callback, the soft cast is
														 // followed by direct use. It works because this
														 // callback only fires on objects of the owner type
														 // Series.
														 var series = sender as Series;
														 // The notification is raised first and the legend
														 // item is rebuilt second. Handlers reacting to
														 // "LegendItemBadgeTemplate" are called before
														 // LegendItem is replaced, and so they still see the
														 // previous item. Moving the rebuild above this call
														 // would reverse that.
														 series.RaisePropertyChanged("LegendItemBadgeTemplate", e.OldValue, e.NewValue);
														 // Only an existing LegendItem is replaced; when none
														 // exists yet, this callback creates nothing. The
														 // result of GetLegendItem is assigned over the old
														 // item rather than the old item being changed in
														 // place. Code holding a reference to the previous
														 // item therefore no longer has the current one.
														 // Changes to LegendItemBadgeShape,
														 // LegendItemBadgeMode, LegendItemVisibility and the
														 // ActualLegendItemBadge properties only raise
														 // notifications and do not take this rebuild path.
														 if (series.LegendItem != null)
															 series.LegendItem = series.GetLegendItem();
													 }));

		#endregion //LegendItemBadgeTemplateProperty

		#region ActualLegendItemBadgeTemplateProperty

		/// <summary>
		/// Identifies the ActualLegendItemBadgeTemplate dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualLegendItemBadgeTemplateProperty = DependencyProperty.Register("ActualLegendItemBadgeTemplate", typeof(DataTemplate),
			typeof(Series), new PropertyMetadata(
				(o, e) => ((Series)o).RaisePropertyChanged("ActualLegendItemBadgeTemplate", e.OldValue, e.NewValue)));

		#endregion //ActualLegendItemBadgeTemplateProperty

		#region ActualLegendItemBadgeOutlineProperty

		/// <summary>
		/// Identifies the ActualLegendItemBadgeOutline dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualLegendItemBadgeOutlineProperty = DependencyProperty.Register("ActualLegendItemBadgeOutline", typeof(Brush), typeof(Series), new PropertyMetadata((sender, e) =>
																							 {
																								 ((Series)sender).RaisePropertyChanged("ActualLegendItemBadgeOutline", e.OldValue, e.NewValue);
																							 }));
		#endregion //ActualLegendItemBadgeOutlineProperty

		#region ActualLegendItemBadgeBrushProperty

		/// <summary>
		/// Identifies the ActualLegendItemBadgeBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualLegendItemBadgeBrushProperty = DependencyProperty.Register("ActualLegendItemBadgeBrush", typeof(Brush),
typeof(Series), new PropertyMetadata((sender, e) => {
														   ((Series)sender).RaisePropertyChanged("ActualLegendItemBadgeBrush", e.OldValue, e.NewValue);
													   }));
		#endregion // ActualLegendItemBadgeBrushProperty

		#region LegendItemBadgeShapeProperty

		/// <summary>
		/// Identifies the <see cref="LegendItemBadgeShape"/> dependency property.
		/// </summary>
		/// <seealso cref="LegendItemBadgeShape"/>
		public static readonly DependencyProperty LegendItemBadgeShapeProperty = DependencyProperty.Register("LegendItemBadgeShape", typeof(LegendItemBadgeShape),
			typeof(Series), new PropertyMetadata(LegendItemBadgeShape.Rectangle, (sender, e) =>
															   {
																   ((Series)sender).RaisePropertyChanged("LegendItemBadgeShape", e.OldValue, e.NewValue);
															   }));
		#endregion //LegendItemBadgeShapeProperty

		#region LegendItemBadgeModeProperty

		/// <summary>
		/// Identifies the <see cref="LegendItemBadgeMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty LegendItemBadgeModeProperty = DependencyProperty.Register("LegendItemBadgeMode", typeof(LegendItemBadgeMode),
			typeof(Series), new PropertyMetadata(LegendItemBadgeMode.Auto, (sender, e) =>
															   {
																   ((Series)sender).RaisePropertyChanged("LegendItemBadgeMode", e.OldValue, e.NewValue);
															   }));
		#endregion //LegendItemBadgeModeProperty

		#region LegendItemTemplateProperty
		/// <summary>
		/// Identifies the <see cref="LegendItemTemplate"/> dependency property.
		/// </summary>
		/// <seealso cref="LegendItemTemplate"/>
		public static readonly DependencyProperty LegendItemTemplateProperty = DependencyProperty.Register("LegendItemTemplate", typeof(DataTemplate),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
													 {
														 // This has the same shape as the badge template
														 // callback above: cast, notify, then rebuild an
														 // existing legend item. Either template changing
														 // therefore produces a freshly built LegendItem.
														 var series = sender as Series;
														 // For example, setting LegendItemTemplate from null
														 // to a template raises "LegendItemTemplate" with old
														 // null and the new template. Then, if LegendItem is
														 // not null, it is replaced with the result of
														 // GetLegendItem. The same change while LegendItem is
														 // null only raises the notification.
														 series.RaisePropertyChanged("LegendItemTemplate", e.OldValue, e.NewValue);
														 // The null test keeps this callback from bringing a
														 // legend item into being just because a template was
														 // assigned before any item existed. An item is built
														 // here only when one is already present to replace.
														 if (series.LegendItem != null)
															 series.LegendItem = series.GetLegendItem();
													 }));
		#endregion //LegendItemTemplateProperty

		#region DiscreteLegendItemTemplateProperty
		/// <summary>
		/// Identifies the <see cref="DiscreteLegendItemTemplate"/> dependency property.
		/// </summary>
		/// <seealso cref="DiscreteLegendItemTemplate"/>
		public static readonly DependencyProperty DiscreteLegendItemTemplateProperty = DependencyProperty.Register("DiscreteLegendItemTemplate", typeof(DataTemplate),
			typeof(Series), new PropertyMetadata(null, (sender, e) =>
													   {
														   // The discrete template is handled more simply than
														   // LegendItemTemplate. The local variable is used
														   // only to raise the notification, and no legend item
														   // is rebuilt.
														   var series = sender as Series;
														   // Because LegendItem is left untouched, an existing
														   // legend item is not rebuilt when only
														   // DiscreteLegendItemTemplate changes. Any reaction
														   // to this change comes from handlers of the
														   // "DiscreteLegendItemTemplate" notification.
														   series.RaisePropertyChanged("DiscreteLegendItemTemplate", e.OldValue, e.NewValue);
													   }));
		#endregion //DiscreteLegendItemTemplateProperty

		#region IndexProperty

		/// <summary>
		/// Gets/sets the zero-based index of the series' entries in the legend.
		/// </summary>
		public static readonly DependencyProperty IndexProperty = DependencyProperty.Register("Index", typeof(int),
					typeof(Series), new PropertyMetadata(-1, (sender, e) =>
				{
					// Index defaults to -1, which lies outside the zero-based range, so a series
					// that has not been given a position differs from one placed first at 0.
					// Several double properties later in the class also start from a value outside
					// their normal range: NaN is the default of Resolution, the four
					// VisibleRangeMargin values, HighlightedValuesFadeOpacity,
					// HighlightingFadeOpacity, ShadowBlur, ShadowOffsetX, ShadowOffsetY,
					// AreaFillOpacity and MarkerFillOpacity. NaN never compares equal to itself,
					// so code that tests for these defaults must use double.IsNaN rather than ==.
					var series = sender as Series;
					// For example, the first time a series gets Index 3, handlers receive old
					// value -1 and new value 3 as boxed ints. The defaults later in the class are
					// not all of one kind. ActualAreaFillOpacity and ActualMarkerFillOpacity start
					// at 1.0 while their counterparts start at NaN. TransitionInDuration and
					// TransitionOutDuration start at 1000 while TransitionDuration starts at 0.
					series.RaisePropertyChanged("Index", e.OldValue, e.NewValue);

					// As with the two template callbacks, an index change rebuilds an existing
					// LegendItem by assigning the result of GetLegendItem, after the notification
					// has been raised. When no legend item exists, the new index is only stored
					// and announced.
					if (series.LegendItem != null)
						series.LegendItem = series.GetLegendItem();
				}));

		#endregion //IndexProperty

		#region TransitionEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionEasingFunctionProperty = DependencyProperty.Register("TransitionEasingFunction",
			typeof(Portable.EasingFunctionHandler), typeof(Series), new PropertyMetadata(null, (sender, e) =>
																								   {
																									   ((Series)sender).RaisePropertyChanged("TransitionEasingFunction", e.OldValue, e.NewValue);
																								   }
				));
#endregion //TransitionEasingFunctionProperty

		#region TransitionInEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionInEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionInEasingFunctionProperty = DependencyProperty.Register("TransitionInEasingFunction",
			typeof(Portable.EasingFunctionHandler), typeof(Series), new PropertyMetadata(null, (sender, e) =>
		{
			((Series)sender).RaisePropertyChanged("TransitionInEasingFunction", e.OldValue, e.NewValue);
		}
				));
		#endregion //TransitionInEasingFunctionProperty

		#region TransitionOutEasingFunctionProperty

		/// <summary>
		/// Identifies the TransitionOutEasingFunction dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionOutEasingFunctionProperty = DependencyProperty.Register("TransitionOutEasingFunction",
			typeof(Portable.EasingFunctionHandler), typeof(Series), new PropertyMetadata(null, (sender, e) =>
																									{
																										((Series)sender).RaisePropertyChanged("TransitionOutEasingFunction", e.OldValue, e.NewValue);
																									}
				));
		#endregion //TransitionOutEasingFunctionProperty		

		#region TransitionDurationProperty

		/// <summary>
		/// Identifies the TransitionDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionDurationProperty = DependencyProperty.Register("TransitionDuration", typeof(int),
			typeof(Series), new PropertyMetadata(0, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("TransitionDuration", e.OldValue, e.NewValue);
				}));
		#endregion //TransitionDurationProperty

		#region TransitionProgressProperty

		/// <summary>
		/// Identifies the TransitionProgress dependency property.
		/// </summary>
		internal static readonly DependencyProperty TransitionProgressProperty = DependencyProperty.Register("TransitionProgress", typeof(double),
					typeof(Series), new PropertyMetadata(0d, (sender, e) =>
																									{
																										((Series)sender).RaisePropertyChanged("TransitionProgress", e.OldValue, e.NewValue);
																									}
				));

		#endregion //TransitionProgressProperty

		#region ResolutionProperty

		/// <summary>
		/// Identifies the Resolution dependency property.
		/// </summary>
		public static readonly DependencyProperty ResolutionProperty = DependencyProperty.Register("Resolution", typeof(double),
					typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
                {
                    ((Series)sender).RaisePropertyChanged("Resolution", e.OldValue, e.NewValue);
                }
				));
        #endregion //ResolutionProperty

		#region VisibleRangeMarginTopProperty

		/// <summary>
		/// Identifies the VisibleRangeMarginTop dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibleRangeMarginTopProperty = DependencyProperty.Register("VisibleRangeMarginTop", typeof(double),
					typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("VisibleRangeMarginTop", e.OldValue, e.NewValue);
				}));


		#endregion //VisibleRangeMarginTopProperty

		#region VisibleRangeMarginBottomProperty

		/// <summary>
		/// Identifies the VisibleRangeMarginBottom dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibleRangeMarginBottomProperty = DependencyProperty.Register("VisibleRangeMarginBottom", typeof(double),
					typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("VisibleRangeMarginBottom", e.OldValue, e.NewValue);
				}));

		#endregion //VisibleRangeMarginBottomProperty

		#region VisibleRangeMarginLeftProperty

		/// <summary>
		/// Identifies the VisibleRangeMarginLeft dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibleRangeMarginLeftProperty = DependencyProperty.Register("VisibleRangeMarginLeft", typeof(double),
					typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("VisibleRangeMarginLeft", e.OldValue, e.NewValue);
				}));


		#endregion //VisibleRangeMarginLeftProperty

		#region VisibleRangeMarginRightProperty

		/// <summary>
		/// Identifies the VisibleRangeMarginRight dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibleRangeMarginRightProperty = DependencyProperty.Register("VisibleRangeMarginRight", typeof(double),
					typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("VisibleRangeMarginRight", e.OldValue, e.NewValue);
				}
				));
		#endregion //VisibleRangeMarginRightProperty

		#region TitleProperty
		/// <summary>
		/// Identifies the Title dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleProperty = DependencyProperty.Register("Title", typeof(object),
			typeof(Series), new PropertyMetadata("Series Title", (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("Title", e.OldValue, e.NewValue);
				}));
		#endregion //Title Property

		#region HighlightedTitleSuffixProperty

		/// <summary>
		/// Gets/sets the suffix to use for the title of the series displayed in the legend when it is highlighted.
		/// </summary>
		public static readonly DependencyProperty HighlightedTitleSuffixProperty = DependencyProperty.Register("HighlightedTitleSuffix", typeof(string),
			typeof(Series), new PropertyMetadata(" - Highlighted", (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("HighlightedTitleSuffix", e.OldValue, e.NewValue);
			}));
		#endregion //HighlightedTitleSuffixProperty

		#region BrushProperty

		/// <summary>
		/// Identifies the Brush dependency property.
		/// </summary>
		public static readonly DependencyProperty BrushProperty = DependencyProperty.Register("Brush",
			typeof(Brush),
			typeof(Series),
			new PropertyMetadata(null, (sender, e) =>
												{
													((Series)sender).RaisePropertyChanged("Brush", e.OldValue, e.NewValue);
												}
				));
		#endregion //BrushProperty

		#region ActualBrushProperty
		/// <summary>
		/// Identifies the ActualBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualBrushProperty = DependencyProperty.Register("ActualBrush", typeof(Brush),
			typeof(Series), new PropertyMetadata((sender, e) =>
												{
													((Series)sender).RaisePropertyChanged("ActualBrush", e.OldValue, e.NewValue);
												}
				));
		#endregion //ActualBrushProperty

		#region SafeActualBrushProperty
		/// <summary>
		/// Identifies the SafeActualBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty SafeActualBrushProperty = DependencyProperty.Register("SafeActualBrush", typeof(Brush),
			typeof(Series), new PropertyMetadata((sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("SafeActualBrush", e.OldValue, e.NewValue);
			}
				));
		#endregion //SafeActualBrushProperty

		#region OutlineProperty

		/// <summary>
		/// Identifies the Outline dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlineProperty = DependencyProperty.Register("Outline",
			typeof(Brush),
			typeof(Series),
			new PropertyMetadata(null, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("Outline", e.OldValue, e.NewValue);
			}));
		#endregion //OutlineProperty

		#region ActualOutlineProperty
		/// <summary>
		/// Identifies the ActualOutline dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualOutlineProperty = DependencyProperty.Register("ActualOutline", typeof(Brush),
			typeof(Series), new PropertyMetadata((sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ActualOutline", e.OldValue, e.NewValue);
			}
				));
		#endregion //ActualOutlineProperty

		#region LineJoinProperty
		/// <summary>
		/// Identifies the LineJoin dependency property.
		/// </summary>
		public static readonly DependencyProperty LineJoinProperty = DependencyProperty.Register("LineJoin", typeof(PenLineJoin),
			typeof(Series), new PropertyMetadata(PenLineJoin.Miter, (sender, e) =>
												{
													((Series)sender).RaisePropertyChanged("LineJoin", e.OldValue, e.NewValue);
												}));
		#endregion //LineJoinProperty

		#region HighlightedValuesDisplayModeProperty

		/// <summary>
		/// Identifies the HighlightedValuesDisplayMode dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightedValuesDisplayModeProperty =
			DependencyProperty.Register("HighlightedValuesDisplayMode", typeof(SeriesHighlightedValuesDisplayMode),
			typeof(Series), new PropertyMetadata(SeriesHighlightedValuesDisplayMode.Auto, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("HighlightedValuesDisplayMode", e.OldValue, e.NewValue);
				}));
		#endregion //HighlightedValuesDisplayModeProperty

		#region ShouldAnimateOnDataSourceSwapProperty
		/// <summary>
		/// Identifies the ShouldAnimateOnDataSourceSwap dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldAnimateOnDataSourceSwapProperty = DependencyProperty.Register("ShouldAnimateOnDataSourceSwap", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
																					{
																						((Series)sender).RaisePropertyChanged("ShouldAnimateOnDataSourceSwap", e.OldValue, e.NewValue);
																					}));
#endregion // ShouldAnimateOnDataSourceSwapProperty

		#region MiterLimitProperty
		/// <summary>
		/// Identifies the MiterLimit dependency property.
		/// </summary>
		public static readonly DependencyProperty MiterLimitProperty = DependencyProperty.Register("MiterLimit", typeof(double),
			typeof(Series), new PropertyMetadata(10.0, (sender, e) =>
											 {
												 ((Series)sender).RaisePropertyChanged("MiterLimit", e.OldValue, e.NewValue);
											 }
				));
		#endregion //MiterLimitProperty

		#region ThicknessProperty
		/// <summary>
		/// Identifies the Thickness dependency property.
		/// </summary>
		public static readonly DependencyProperty ThicknessProperty = DependencyProperty.Register("Thickness", typeof(double),
			typeof(Series), new PropertyMetadata(DeviceUtils.ToPixelUnits(2.0), (sender, e) =>
											 {
												 ((Series)sender).RaisePropertyChanged("Thickness", e.OldValue, e.NewValue);
											 }
				));
		#endregion //ThicknessProperty

		#region ActualThicknessProperty
		/// <summary>
		/// Identifies the ActualThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualThicknessProperty = DependencyProperty.Register("ActualThickness", typeof(double),
			typeof(Series), new PropertyMetadata(DeviceUtils.ToPixelUnits(2.0), (sender, e) =>
													{
														((Series)sender).RaisePropertyChanged("ActualThickness", e.OldValue, e.NewValue);
													}
				));
		#endregion //ActualThicknessProperty

		#region DashCapProperty
		/// <summary>
		/// Identifies the DashCap dependency property.
		/// </summary>
		public static readonly DependencyProperty DashCapProperty = DependencyProperty.Register("DashCap", typeof(PenLineCap),
			typeof(Series), new PropertyMetadata(PenLineCap.Flat, (sender, e) =>
											 {
												 ((Series)sender).RaisePropertyChanged("DashCap", e.OldValue, e.NewValue);
											 }
				));
		#endregion //DashCapProperty

		#region DashArrayProperty
		/// <summary>
		/// Identifies the DashArray dependency property.
		/// </summary>
		public static readonly DependencyProperty DashArrayProperty = DependencyProperty.Register("DashArray", typeof(DoubleCollection),
			typeof(Series), new PropertyMetadata((sender, e) =>
											 {
												 ((Series)sender).RaisePropertyChanged("DashArray", e.OldValue, e.NewValue);
											 }
				));
		#endregion //DashArrayProperty

		#region ToolTipProperty

		/// <summary>
		/// Identifies the ToolTip dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipProperty = DependencyProperty.Register("ToolTip",
			typeof(object),
			typeof(Series),
			new PropertyMetadata(null,
				(sender, e) => { ((Series)sender).RaisePropertyChanged("ToolTip", e.OldValue, e.NewValue); }));

#endregion //ToolTipProperty

		#region HighlightedValuesFadeOpacityProperty

		/// <summary>
		/// Gets/sets the opacity for the unhighlighted rendering of the highlightable series entries.
		/// </summary>
		public static readonly DependencyProperty HighlightedValuesFadeOpacityProperty = DependencyProperty.Register("HighlightedValuesFadeOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("HighlightedValuesFadeOpacity", e.OldValue, e.NewValue);
					}));

#endregion //HighlightedValuesFadeOpacityProperty

		#region HighlightingFadeOpacityProperty

		/// <summary>
		/// Identifies the <see cref="HighlightingFadeOpacity"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightingFadeOpacityProperty = DependencyProperty.Register("HighlightingFadeOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("HighlightingFadeOpacity", e.OldValue, e.NewValue);
				}));

#endregion //HighlightingFadeOpacityProperty

		#region IsActualLegendFinancialProperty
		/// <summary>
		/// Identifies the IsActualLegendFinancial dependency property.
		/// </summary>
		public static readonly DependencyProperty IsActualLegendFinancialProperty = DependencyProperty.Register("IsActualLegendFinancial", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("IsActualLegendFinancial", e.OldValue, e.NewValue);
			}
				 ));
		#endregion // IsActualLegendFinancialProperty

		#region IsComponentHighlightingModeIgnoredProperty

		/// <summary>
		/// Identifies the IsComponentHighlightingModeIgnored dependency property.
		/// </summary>
		public static readonly DependencyProperty IsComponentHighlightingModeIgnoredProperty = DependencyProperty.Register("IsComponentHighlightingModeIgnored", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("IsComponentHighlightingModeIgnored", e.OldValue, e.NewValue);
			}));
		#endregion //IsComponentHighlightingModeIgnoredProperty

		#region IsHighlightingEnabledProperty

		/// <summary>
		/// Identifies the IsHighlightingEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty IsHighlightingEnabledProperty = DependencyProperty.Register("IsHighlightingEnabled", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("IsHighlightingEnabled", e.OldValue, e.NewValue);
			}));

		#endregion //IsHighlightingEnabledProperty
		
		#region ShouldShiftOpacityForSafeActualBrushProperty
		/// <summary>
		/// Identifies the ShouldShiftOpacityForSafeActualBrush dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldShiftOpacityForSafeActualBrushProperty = DependencyProperty.Register("ShouldShiftOpacityForSafeActualBrush", typeof(bool),
			typeof(Series), new PropertyMetadata(true, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ShouldShiftOpacityForSafeActualBrush", e.OldValue, e.NewValue);
			}
				 ));
		#endregion //ShouldShiftOpacityForSafeActualBrushProperty

		#region ShouldHideAutoCalloutsProperty

		/// <summary>
		/// Identifies the ShouldHideAutoCallouts dependency property.
		/// </summary>
		public static readonly DependencyProperty ShouldHideAutoCalloutsProperty = DependencyProperty.Register("ShouldHideAutoCallouts", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ShouldHideAutoCallouts", e.OldValue, e.NewValue);
			}));
		#endregion //ShouldHideAutoCalloutsProperty

		#region IsDropShadowEnabledProperty

		/// <summary>
		/// Identifies the IsDropShadowEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDropShadowEnabledProperty = DependencyProperty.Register("IsDropShadowEnabled", typeof(bool),
			typeof(Series), new PropertyMetadata(false, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("IsDropShadowEnabled", e.OldValue, e.NewValue);
			}));
		#endregion //IsDropShadowEnabledProperty

		#region ShadowBlurProperty

		/// <summary>
		/// Identifies the ShadowBlur dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowBlurProperty = DependencyProperty.Register("ShadowBlur", typeof(double),
			typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ShadowBlur", e.OldValue, e.NewValue);
			}));
		#endregion //ShadowBlurProperty

		#region ShadowColorProperty
		/// <summary>
		/// Identifies the ShadowColor dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowColorProperty = DependencyProperty.Register("ShadowColor", typeof(Portable.Graphics.Media.Color),
			typeof(Series), new PropertyMetadata((sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("ShadowColor", e.OldValue, e.NewValue);
				}
				));
		#endregion //ShadowColorProperty

		#region UseSingleShadowProperty

		/// <summary>
		/// Identifies the UseSingleShadow dependency property.
		/// </summary>
		public static readonly DependencyProperty UseSingleShadowProperty = DependencyProperty.Register("UseSingleShadow", typeof(bool),
			typeof(Series), new PropertyMetadata(true, (sender, e) =>
															{
																((Series)sender).RaisePropertyChanged("UseSingleShadow", e.OldValue, e.NewValue);
															}));
#endregion // UseSingleShadowProperty

		#region ShadowOffsetXProperty

		/// <summary>
		/// Identifies the ShadowOffsetX dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowOffsetXProperty = DependencyProperty.Register("ShadowOffsetX",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("ShadowOffsetX", e.OldValue, e.NewValue);
				}));
#endregion //ShadowOffsetXProperty

		#region ShadowOffsetYProperty
		/// <summary>
		/// Identifies the ShadowOffsetY dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowOffsetYProperty = DependencyProperty.Register("ShadowOffsetY",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ShadowOffsetY", e.OldValue, e.NewValue);
			}));
#endregion //ShadowOffsetYProperty

		#region AreaFillOpacityProperty

		/// <summary>
		/// Gets/sets the opacity with which to render area fills in the series.
		/// </summary>
		public static readonly DependencyProperty AreaFillOpacityProperty = DependencyProperty.Register("AreaFillOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("AreaFillOpacity", e.OldValue, e.NewValue);
			}));
		#endregion // AreaFillOpacityProperty

		#region ActualAreaFillOpacityProperty

		/// <summary>
		/// Identifies the ActualAreaFillOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualAreaFillOpacityProperty = DependencyProperty.Register("ActualAreaFillOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(1.0, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("ActualAreaFillOpacity", e.OldValue, e.NewValue);
				}));
		#endregion //ActualAreaFillOpacityProperty

		#region MarkerFillOpacityProperty

		/// <summary>
		/// Gets/sets the opacity with which to render marker fills in the series.
		/// </summary>
		/// <remarks>
		/// This is a dependency property.
		/// </remarks>
		public static readonly DependencyProperty MarkerFillOpacityProperty = DependencyProperty.Register("MarkerFillOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(double.NaN, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("MarkerFillOpacity", e.OldValue, e.NewValue);
			}));
		#endregion // MarkerFillOpacityProperty

		#region ActualMarkerFillOpacityProperty

		/// <summary>
		/// Identifies the ActualMarkerFillOpacity dependency property.
		/// </summary>
		public static readonly DependencyProperty ActualMarkerFillOpacityProperty = DependencyProperty.Register("ActualMarkerFillOpacity",
			typeof(double), typeof(Series), new PropertyMetadata(1.0, (sender, e) =>
			{
				((Series)sender).RaisePropertyChanged("ActualMarkerFillOpacity", e.OldValue, e.NewValue);
			}));
		#endregion //ActualMarkerFillOpacityProperty

		#region VisibleRangeModeProperty
		/// <summary>
		/// Identifies the VisibleRangeMode dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibleRangeModeProperty = DependencyProperty.Register("VisibleRangeMode",
			typeof(SeriesVisibleRangeMode), typeof(Series), new PropertyMetadata(SeriesVisibleRangeMode.Auto, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("VisibleRangeMode", e.OldValue, e.NewValue);
				}));
#endregion //VisibleRangeModeProperty

		#region OutlineModeProperty
		/// <summary>
		/// Identifies the OutlineMode dependency property.
		/// </summary>
		public static readonly DependencyProperty OutlineModeProperty = DependencyProperty.Register("OutlineMode",
					typeof(SeriesOutlineMode), typeof(Series), new PropertyMetadata(SeriesOutlineMode.Auto, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("OutlineMode", e.OldValue, e.NewValue);
				}
				));
		#endregion //OutlineModeProperty

		#region ShowDefaultTooltip
		/// <summary>
		/// Identifies the ShowDefaultTooltip dependency property.
		/// </summary>
		public static readonly DependencyProperty ShowDefaultTooltipProperty = DependencyProperty.Register(
			"ShowDefaultTooltip", typeof(bool), typeof(Series), new PropertyMetadata(false, (sender, e) =>
							{
								((Series)sender).RaisePropertyChanged("ShowDefaultTooltip", e.OldValue, e.NewValue);
							}));
		#endregion //ShowDefaultTooltip

		#region TransitionInDurationProperty

		/// <summary>
		/// Identifies the TransitionInDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionInDurationProperty = DependencyProperty.Register("TransitionInDuration", typeof(int),
			typeof(Series), new PropertyMetadata(1000, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("TransitionInDuration", e.OldValue, e.NewValue);
				}));
		#endregion //TransitionInDurationProperty

		#region TransitionOutDurationProperty

		/// <summary>
		/// Identifies the TransitionOutDuration dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionOutDurationProperty = DependencyProperty.Register("TransitionOutDuration", typeof(int),
			typeof(Series), new PropertyMetadata(1000, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("TransitionOutDuration", e.OldValue, e.NewValue);
				}));
#endregion //TransitionOutDurationProperty

		#region TransitionInSpeedTypeProperty
		/// <summary>
		/// Identifies the TransitionInSpeedType dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionInSpeedTypeProperty =
			DependencyProperty.Register("TransitionInSpeedType",
				typeof(TransitionInSpeedType), typeof(Series),
				new PropertyMetadata(TransitionInSpeedType.Auto,
					(sender, e) => { ((Series)sender).RaisePropertyChanged("TransitionInSpeedType", e.OldValue, e.NewValue); }));
		#endregion //TransitionInSpeedTypeProperty

		#region TransitionOutSpeedTypeProperty
		/// <summary>
		/// Identifies the TransitionOutSpeedType dependency property.
		/// </summary>
		public static readonly DependencyProperty TransitionOutSpeedTypeProperty =
			DependencyProperty.Register("TransitionOutSpeedType",
				typeof(TransitionOutSpeedType), typeof(Series),
				new PropertyMetadata(TransitionOutSpeedType.Auto,
					(sender, e) => { ((Series)sender).RaisePropertyChanged("TransitionOutSpeedType", e.OldValue, e.NewValue); }));
		#endregion //TransitionOutSpeedTypeProperty

		#region LineCapProperty
		/// <summary>
		/// Identifies the LineCap dependency property.
		/// </summary>
		public static readonly DependencyProperty LineCapProperty = DependencyProperty.Register("LineCap", typeof(PenLineCap),
			typeof(Series), new PropertyMetadata(PenLineCap.Flat, (sender, e) =>
														  {
															  ((Series)sender).RaisePropertyChanged("LineCap", e.OldValue, e.NewValue);
														  }
				));
		#endregion //LineCapProperty

		#region MouseOverEnabledProperty

		/// <summary>
		/// Identifies the MouseOverEnabled dependency property.
		/// </summary>
		public static readonly DependencyProperty MouseOverEnabledProperty = DependencyProperty.Register("MouseOverEnabled",
			typeof(bool), typeof(Series), new PropertyMetadata(true, (sender, e) =>
				{
					((Series)sender).RaisePropertyChanged("MouseOverEnabled", e.OldValue, e.NewValue);
				}));
#endregion //MouseOverEnabledProperty
#endregion
	}
}
