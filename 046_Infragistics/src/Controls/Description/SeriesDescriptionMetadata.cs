using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Description;
using System.ComponentModel;
using System.Windows;
using System.Collections.ObjectModel;
using System.Windows.Media.Animation;
using System.Windows.Media;
namespace Infragistics.Controls.Description
{
	/// <summary>
	/// This class contains data relevant for describing the API of a Series.
	/// </summary>
	public class SeriesDescriptionMetadata
	{
        #region Static Data

        // cache of metadata that can be shared for this class
        static Dictionary<string, string> _metadata;

		/// <summary>
		/// Adds entries whose keys may already be present. Plain indexer assignment overwrites an
		/// existing key without throwing, so whatever this method writes wins over what
		/// FillMetadata set before calling it.
		/// </summary>
		private static void RegisterOtherMetadata(Dictionary<string, string> metadata)
		{
			
			// Source data for a series
			metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource)DataRef:String";

			// The title of the series
			metadata["Title"] = "String";

			// A template into which the series will pass the data item of a mouse-over point,
			// to display as a tool-tip	
			metadata["TooltipTemplateRef"] = "(w:ToolTip)DataRef:String";

			

		} // RegisterOtherMetadata

        /// <summary>
        /// Builds the shared table on first use and registers the dependent render-request
        /// description only once per context. Calling it more than once for the same context has no
        /// further effect.
        /// </summary>
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            // The static cache is filled without any locking. If two threads get here at the same
            // time, each may build and fill its own dictionary, and the last one assigned is the
            // one kept.
            if (_metadata == null)
            {
                _metadata = new Dictionary<String, String>();

                // The dictionary is filled before HasMetadata and MarkSeen are called, so the
                // context always receives the complete table. All contexts share this one
                // instance.
                FillMetadata(_metadata);
            }

            // The table is built once and shared, so this check is what stops the same context
            // from registering the render-request event description twice. A context that has
            // already seen this dictionary instance returns here with no further work.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // The dictionary is marked as seen before the related event description is registered.
            // If that registration comes back around to this class for the same context, it then
            // finds the mark and returns instead of looping.
            context.MarkSeen(_metadata);

            RenderRequestedEventArgsDescriptionMetadata.Register(context);
        }
        #endregion

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // Collection of extra property overlays for highlighted values
            metadata["HighlightedValuesExtraPropertyOverlays"] = "Collection:SeriesLayerPropertyOverlay:SeriesLayerPropertyOverlayCollection:SeriesLayerPropertyOverlay";

            // Source data for a series
            metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,wf:ItemsSource)DataRef::object";

            // Source data for the series that is rendered above the main series.
            metadata["HighlightedDataSourceRef"] = "(w:HighlightedItemsSource,xam:HighlightedItemsSource,wf:HighlightedDataSource)DataRef::object";

            // Defines the series control that consumes and visualizes a series
            metadata["LegendRef"] = "(w:Legend,wf:Legend)DataRef::object";

            // Specifies how the legend should display the item
            metadata["LegendItemVisibility"] = "ExportedType:string:Visibility";
            // Lists only two members, "Visible" and "Collapsed", so a value outside these two is
            // not offered for this property.
            metadata["LegendItemVisibility@names"] = "Visible;Collapsed";

            // Specifies the template used for the legend badge
            metadata["LegendItemBadgeTemplateRef"] = "(w:LegendItemBadgeTemplate,wf:LegendItemBadgeTemplate)DataRef::object";

            // Provides the actual style for the legend badge
            metadata["ActualLegendItemBadgeTemplateRef"] = "(w:ActualLegendItemBadgeTemplate,wf:ActualLegendItemBadgeTemplate)DataRef::object";

            // The brush to use when rendering the outline of the legend badge
            metadata["ActualLegendItemBadgeOutline"] = "Brush";

            // The brush to use when rendering the legend badge
            metadata["ActualLegendItemBadgeBrush"] = "Brush";

            // The shape of the legend badge
            metadata["LegendItemBadgeShape"] = "ExportedType:string:LegendItemBadgeShape";
            // The names are separated by semicolons. Changing this list changes which string
            // values are described for LegendItemBadgeShape.
            metadata["LegendItemBadgeShape@names"] = "Automatic;Circle;Line;Square;Marker;Bar;Column;Hidden";

            // The mode to create the default legend badges
            metadata["LegendItemBadgeMode"] = "ExportedType:string:LegendItemBadgeMode";
            metadata["LegendItemBadgeMode@names"] = "Simplified;MatchSeries";

            // Template for legend items
            metadata["LegendItemTemplateRef"] = "(w:LegendItemTemplate,wf:LegendItemTemplate)DataRef::object";

            // Legend item to display items from discrete elements of the series.
            metadata["DiscreteLegendItemTemplateRef"] = "(w:DiscreteLegendItemTemplate,wf:DiscreteLegendItemTemplate)DataRef::object";

            // Allows customizing the appearances of the series with an easing function
            metadata["TransitionEasingFunctionRef"] = "(w:TransitionEasingFunction,wf:TransitionEasingFunction)MethodRef";

            // Allows customizing the appearances of the series with an animation in value
            metadata["TransitionInEasingFunctionRef"] = "(w:TransitionInEasingFunction,wf:TransitionInEasingFunction)MethodRef";

            // Allows customizing the appearances of the series with an animation out value
            metadata["TransitionOutEasingFunctionRef"] = "(w:TransitionOutEasingFunction,wf:TransitionOutEasingFunction)MethodRef";

            // The duration of time in milliseconds for the transition animation.
            metadata["TransitionDuration"] = "Number:int";

            // The actual resolution of the series, which determines tradeoffs in series visualization performance versus output quality.
            metadata["ActualResolution"] = "Number:double";

            // Specifies the resolution of the series, which determines tradeoffs in series visualization performance versus output quality.
            metadata["Resolution"] = "Number:double";

            // A percentage of added margin, out of the height of the Series plot area, to reduce the visible range by on the top
            metadata["VisibleRangeMarginTop"] = "Number:double";

            // A percentage of added margin, out of the height of the Series plot area, to reduce the visible range by on the bottom
            metadata["VisibleRangeMarginBottom"] = "Number:double";

            // A percentage of added margin, out of the width of the Series plot area, to reduce the visible range by on the left
            metadata["VisibleRangeMarginLeft"] = "Number:double";

            // A percentage of added margin, out of the width of the Series plot area, to reduce the visible range by on the right
            metadata["VisibleRangeMarginRight"] = "Number:double";

            // The suffix to use for the title of the highlighted series
            metadata["HighlightedTitleSuffix"] = "String";

            // The brush to use when rendering the series
            metadata["Brush"] = "Brush";

            // Specifies the actual brush of this series.
            metadata["ActualBrush"] = "Brush";

            // Specifies the safe actual brush of this series.
            metadata["SafeActualBrush"] = "Brush";

            // The color to use when rendering the outline of the series
            metadata["Outline"] = "Brush";

            // Specifies the actual outline color of this series.
            metadata["ActualOutline"] = "Brush";

            // The join style of the series specified.
            metadata["LineJoin"] = "ExportedType:string:PenLineJoin";
            // The names are joined by semicolons with no spaces. For example, "Miter;Bevel;Round"
            // gives three names.
            metadata["LineJoin@names"] = "Miter;Bevel;Round";

            //Show highlighted values mode
            metadata["HighlightedValuesDisplayMode"] = "ExportedType:string:SeriesHighlightedValuesDisplayMode";
            // This lists the allowed values for HighlightedValuesDisplayMode, which is declared on
            // the line just above.
            metadata["HighlightedValuesDisplayMode@names"] = "Auto;Hidden;Overlay";
            //Specifies whether to animate the series datasource swap
            metadata["ShouldAnimateOnDataSourceSwap"] = "Boolean";

            // The thickness in pixels to use when rendering the outline of the series
            metadata["Thickness"] = "Number:double";

            // Specifies the actual thickness of the series.
            metadata["ActualThickness"] = "Number:double";

            // Creates a dashed outline.
            metadata["DashArray"] = "DoubleCollection:double";

            // Specifies the highlighting mode to apply to the component.
            metadata["ActualHighlightingMode"] = "ExportedType:string:SeriesHighlightingMode";
            // The order of the names matches the order written here. For example,
            // "Auto;None;BrightenSpecific;..." gives six entries.
            metadata["ActualHighlightingMode@names"] = "Auto;None;BrightenSpecific;Brighten;FadeOthersSpecific;FadeOthers";

            // Specifies the actual fade opacity for the highlighted values in the series.
            metadata["ActualHighlightedValuesFadeOpacity"] = "Number:double";

            // The opacity to use when rendering highlighted values of the series.
            metadata["HighlightedValuesFadeOpacity"] = "Number:double";

            //  Specifies the actual fade opacity for the highlighted elements in the series.
            metadata["ActualHighlightingFadeOpacity"] = "Number:double";

            // Specifies the highlighting fade opacity to apply to the component.
            metadata["HighlightingFadeOpacity"] = "Number:double";

            //Indicates if the actual Legend is financial
            metadata["IsActualLegendFinancial"] = "Boolean";

            //Indicates whether ComponentHighlightingModeIgnored property is enabled.
            metadata["IsComponentHighlightingModeIgnored"] = "Boolean";

            //Indicates whether highlight is enabled for this series.
            metadata["IsHighlightingEnabled"] = "Boolean";

            // Specifies whether to shift opacity for the safe actual brush
            metadata["ShouldShiftOpacityForSafeActualBrush"] = "Boolean";

            // Specifies whether to automatically hide auto produced callouts
            metadata["ShouldHideAutoCallouts"] = "Boolean";

            // Specifies whether to apply drop shadow effect to the series.
            metadata["IsDropShadowEnabled"] = "Boolean";

            // Specifies the shadow blur for series elements
            metadata["ShadowBlur"] = "Number:double";

            // Specifies the shadow color for series elements
            metadata["ShadowColor"] = "Color";

            // Specifies whether to use a single shadow for the entire series.
            metadata["UseSingleShadow"] = "Boolean";

            // Specifies the shadow x offset for series elements
            metadata["ShadowOffsetX"] = "Number:double";

            // Specifies the shadow y offset for series elements
            metadata["ShadowOffsetY"] = "Number:double";

            // The opacity to use when rendering the fill of the series
            metadata["AreaFillOpacity"] = "Number:double";

            // Specifies the actual area fill opacity of this series.
            metadata["ActualAreaFillOpacity"] = "Number:double";

            // Specifies the marker fill opacity.
            metadata["MarkerFillOpacity"] = "Number:double";

            // Specifies the actual Marker fill opacity of this series.
            metadata["ActualMarkerFillOpacity"] = "Number:double";

            // Indicates if default tooltip should be shown.
            metadata["IsDefaultToolTipSelected"] = "Boolean";

            // Determines if the default tooltip should be shown.
            metadata["ShowDefaultTooltip"] = "Boolean";

            // Specifies the visible range mode for the series
            metadata["VisibleRangeMode"] = "ExportedType:string:SeriesVisibleRangeMode";
            // This is the list of names for VisibleRangeMode, declared just above.
            metadata["VisibleRangeMode@names"] = "Auto;ValuesOnly;IncludeReferenceValue";

            // Specifies the outline mode for the series
            metadata["OutlineMode"] = "ExportedType:string:SeriesOutlineMode";
            // OutlineMode reuses "Collapsed" as a name, but it is listed under its own exported
            // type, SeriesOutlineMode.
            metadata["OutlineMode@names"] = "Auto;Visible;Collapsed";

            // The duration of time in milliseconds for the Transition in animation.
            metadata["TransitionInDuration"] = "Number:int";

            // The duration of time in milliseconds for the Transition out animation.
            metadata["TransitionOutDuration"] = "Number:int";

            // Specifies the entrance animation speed type for a series
            metadata["TransitionInSpeedType"] = "ExportedType:string:TransitionInSpeedType";
            // TransitionInSpeedType and TransitionOutSpeedType list the same five names under two
            // separate exported types.
            metadata["TransitionInSpeedType@names"] = "Auto;Normal;ValueScaled;IndexScaled;Random";

            // Specifies the exit animation speed type for a series
            metadata["TransitionOutSpeedType"] = "ExportedType:string:TransitionOutSpeedType";
            // This list must be kept in step with the TransitionOutSpeedType member names.
            metadata["TransitionOutSpeedType@names"] = "Auto;Normal;ValueScaled;IndexScaled;Random";

            // The ending cap for the outline.
            metadata["LineCap"] = "ExportedType:string:PenLineCap";
            // These are the names for the LineCap property, exported as PenLineCap.
            metadata["LineCap@names"] = "Flat;Square;Round;Triangle";

            // Allows interaction with the series when the mouse is over it, when using the control's built-in mouse actions
            metadata["MouseOverEnabled"] = "Boolean";

            // Coercion methods that should be applied to this series during update pass
            metadata["CoercionMethodsRef"] = "(w:CoercionMethods,wf:CoercionMethods)DataRef";

            // Toggles whether or not functions declared as properties should be expected
            metadata["ExpectFunctions"] = "Boolean";

            // Specifies hit test mode to use in series
            metadata["HitTestMode"] = "ExportedType:string:SeriesHitTestMode";
            // HitTestMode and ActualHitTestMode share the SeriesHitTestMode type, so their name
            // lists are identical.
            metadata["HitTestMode@names"] = "Auto;Computational;ColorEncoded";

            // Specifies actual hit test mode to use in series
            metadata["ActualHitTestMode"] = "ExportedType:string:SeriesHitTestMode";
            // This list is the same as the HitTestMode list above and must stay that way.
            metadata["ActualHitTestMode@names"] = "Auto;Computational;ColorEncoded";

            // Specifies the final value of this series.
            metadata["FinalValue"] = "Number:double";

            // Specifies the percent change between the final value and the start value of this series.
            metadata["PercentChange"] = "Number:double";

            //The collection of series layers
            metadata["Layers"] = "Collection:SeriesLayer:SeriesLayerCollection:SeriesLayer";

            //The actual collection of series layers
            metadata["ActualLayers"] = "Collection:SeriesLayer:SeriesLayerCollection:SeriesLayer";

            // Specifies the opacity of this series.
            metadata["Opacity"] = "Number:double";

            // Specifies the visibility of this series.
            metadata["Visibility"] = "ExportedType:string:Visibility";
            // This list has the same two names as LegendItemVisibility, and both use the exported
            // type Visibility.
            metadata["Visibility@names"] = "Visible;Collapsed";


            // Event raised when a render is requested
            metadata["RenderRequestedRef"] = "EventRef::renderRequested";

            // Runs last on purpose: RegisterOtherMetadata writes "DataSourceRef" again, so its
            // value replaces the one set earlier in FillMetadata. If this call moved above that
            // assignment, the earlier value would win instead.
            RegisterOtherMetadata(metadata);
        }

        /// <summary>
        /// Builds and registers the shared table under the name "Series". The table is registered
        /// on every call, but the render-request description is added only the first time a given
        /// context is used.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // Passes the shared static dictionary itself, so every context that is registered
            // holds the same instance.
            context.Register("Series", _metadata);
        }
    }
}
