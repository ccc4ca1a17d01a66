/*
 * Keeps the chart control's dependency properties in step with the matching properties on its
 * Implementation object, then passes the change on to property-change listeners. The single method
 * works in two stages, and a property name drives both. A null or empty name re-copies every
 * mirrored value and announces a blanket change. A specific name copies only the matching value
 * and then announces that name. Ten text-style objects on Implementation are each split into four
 * font dependency properties, and their notifications go out under the facet names. Every copy
 * happens before the notification that follows it.
 */
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Animation;
using Infragistics.Reveal.Controls.Internal;
using Infragistics.Reveal.Controls.DataVisualization.Trendlines;
using Infragistics.Controls.Charts;
using ChartUtilities = Infragistics.Controls.Charts.ChartUtilities;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Framework;
using Infragistics;
using Infragistics.Controls.Charts.Behaviors;
using Infragistics.Controls.Charts.Primitives;
using Infragistics.Controls.Charts.Util;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Framework.Visuals;

namespace Infragistics.Reveal.Controls.Charts
{
    public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
	{
		/// <summary>
		/// Stage one copies values from Implementation into dependency properties. Stage two hands
		/// names to OnPropertyChanged. Implementation must be non-null whenever a copy runs,
		/// because every matching branch dereferences it. A name that matches no copy case never
		/// reads Implementation at all. Matching uses C#'s string switch, which is exact and
		/// case-sensitive: "Title" matches, "title" matches nothing and raises nothing. Callers are
		/// expected to pass the Implementation-side property name, because each case reads the
		/// Implementation property spelled the same way.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			// A null or empty name follows the INotifyPropertyChanged convention of "anything may
			// have changed". Instead of looking up one entry, the whole mirror list below is
			// re-read. This branch is the only path that writes every mirrored property in one
			// call.
			if (string.IsNullOrEmpty(propertyName))
			{
				// This write and the next two, along with DomainType, IsDetached and Viewport
				// further down, go through SetValue with a DependencyPropertyKey. These six are
				// read-only dependency properties, and WPF lets a read-only property be written
				// only through its key. The same key-based call is used again in each of their
				// single-name cases in the switch below.
				SetValue(ActualBrushesPropertyKey, this.Implementation.ActualBrushes);
				SetValue(ActualHighlightedItemsSourcePropertyKey, this.Implementation.ActualHighlightedItemsSource);
				SetValue(ActualItemsSourcePropertyKey, this.Implementation.ActualItemsSource);
				// ActualOutlines shares the Actual prefix with the three entries above but is
				// written with SetCurrentValue on its DependencyProperty rather than through a
				// key. So in this method it is handled like the writable settings that follow, in
				// both the refresh list and its switch case.
				SetCurrentValue(ActualOutlinesProperty, this.Implementation.ActualOutlines);
				// SetCurrentValue changes the effective value without changing the value source. A
				// binding or local value that a consumer put on the control therefore stays in
				// place while the mirror updates what the control reports. Each plain setting from
				// here on uses this call.
				SetCurrentValue(AlignsGridLinesToPixelsProperty, this.Implementation.AlignsGridLinesToPixels);
				SetCurrentValue(AnimateSeriesWhenAxisRangeChangesProperty, this.Implementation.AnimateSeriesWhenAxisRangeChanges);
				SetCurrentValue(AreaFillOpacityProperty, this.Implementation.AreaFillOpacity);
				SetCurrentValue(AutoCalloutsVisibleProperty, this.Implementation.AutoCalloutsVisible);
				// Brushes and ActualBrushes are mirrored independently, each from its own
				// Implementation property. This method never derives one from the other. Even if
				// Implementation computes one from the other, only the name that Implementation
				// raises gets copied on a single-name change.
				SetCurrentValue(BrushesProperty, this.Implementation.Brushes);
				// The callout settings are copied one to one without any conversion or check.
				// Whatever Implementation holds for collision mode, allowed positions, precision,
				// colours, member paths or visibility is exactly what the control then reports.
				SetCurrentValue(CalloutCollisionModeProperty, this.Implementation.CalloutCollisionMode);
				SetCurrentValue(CalloutsAllowedPositionsProperty, this.Implementation.CalloutsAllowedPositions);
				SetCurrentValue(CalloutsAutoLabelPrecisionProperty, this.Implementation.CalloutsAutoLabelPrecision);
				SetCurrentValue(CalloutsBackgroundProperty, this.Implementation.CalloutsBackground);
				SetCurrentValue(CalloutsContentMemberPathProperty, this.Implementation.CalloutsContentMemberPath);
				SetCurrentValue(CalloutsItemsSourceProperty, this.Implementation.CalloutsItemsSource);
				SetCurrentValue(CalloutsLabelMemberPathProperty, this.Implementation.CalloutsLabelMemberPath);
				SetCurrentValue(CalloutsStrokeThicknessProperty, this.Implementation.CalloutsStrokeThickness);
				SetCurrentValue(CalloutStyleUpdatingEventEnabledProperty, this.Implementation.CalloutStyleUpdatingEventEnabled);
				SetCurrentValue(CalloutsUseAutoContrastingLabelColorsProperty, this.Implementation.CalloutsUseAutoContrastingLabelColors);
				SetCurrentValue(CalloutsUseItemColorForFillProperty, this.Implementation.CalloutsUseItemColorForFill);
				SetCurrentValue(CalloutsUseItemColorForOutlineProperty, this.Implementation.CalloutsUseItemColorForOutline);
				SetCurrentValue(CalloutsVisibleProperty, this.Implementation.CalloutsVisible);
				SetCurrentValue(CalloutsXMemberPathProperty, this.Implementation.CalloutsXMemberPath);
				SetCurrentValue(CalloutsYMemberPathProperty, this.Implementation.CalloutsYMemberPath);
				// CommandCompleted is mirrored like any other writable setting. It goes through
				// SetCurrentValue, and in the notification switch it is forwarded under its own
				// name.
				SetCurrentValue(CommandCompletedProperty, this.Implementation.CommandCompleted);
				SetCurrentValue(ComputedPlotAreaMarginModeProperty, this.Implementation.ComputedPlotAreaMarginMode);
				// Crosshair settings come as X-axis and Y-axis triples (background, precision,
				// text colour), plus separate horizontal and vertical strokes. Each member is
				// copied on its own, so the two axes on the control differ exactly as they do on
				// Implementation.
				SetCurrentValue(CrosshairsAnnotationEnabledProperty, this.Implementation.CrosshairsAnnotationEnabled);
				SetCurrentValue(CrosshairsAnnotationXAxisBackgroundProperty, this.Implementation.CrosshairsAnnotationXAxisBackground);
				SetCurrentValue(CrosshairsAnnotationXAxisPrecisionProperty, this.Implementation.CrosshairsAnnotationXAxisPrecision);
				SetCurrentValue(CrosshairsAnnotationXAxisTextColorProperty, this.Implementation.CrosshairsAnnotationXAxisTextColor);
				SetCurrentValue(CrosshairsAnnotationYAxisBackgroundProperty, this.Implementation.CrosshairsAnnotationYAxisBackground);
				SetCurrentValue(CrosshairsAnnotationYAxisPrecisionProperty, this.Implementation.CrosshairsAnnotationYAxisPrecision);
				SetCurrentValue(CrosshairsAnnotationYAxisTextColorProperty, this.Implementation.CrosshairsAnnotationYAxisTextColor);
				SetCurrentValue(CrosshairsDisplayModeProperty, this.Implementation.CrosshairsDisplayMode);
				SetCurrentValue(CrosshairsLineHorizontalStrokeProperty, this.Implementation.CrosshairsLineHorizontalStroke);
				SetCurrentValue(CrosshairsLineThicknessProperty, this.Implementation.CrosshairsLineThickness);
				SetCurrentValue(CrosshairsLineVerticalStrokeProperty, this.Implementation.CrosshairsLineVerticalStroke);
				SetCurrentValue(CrosshairsSnapToDataProperty, this.Implementation.CrosshairsSnapToData);
				// The data tooltip block is the longest run in the list. Most of its entries map
				// one Implementation property to one dependency property. The exceptions are the
				// ten font groups, which turn one style object into four properties.
				SetCurrentValue(DataToolTipBadgeMarginProperty, this.Implementation.DataToolTipBadgeMargin);
				SetCurrentValue(DataToolTipBadgeShapeProperty, this.Implementation.DataToolTipBadgeShape);
				SetCurrentValue(DataToolTipDefaultPositionOffsetXProperty, this.Implementation.DataToolTipDefaultPositionOffsetX);
				SetCurrentValue(DataToolTipDefaultPositionOffsetYProperty, this.Implementation.DataToolTipDefaultPositionOffsetY);
				SetCurrentValue(DataToolTipExcludedColumnsProperty, this.Implementation.DataToolTipExcludedColumns);
				SetCurrentValue(DataToolTipExcludedSeriesProperty, this.Implementation.DataToolTipExcludedSeries);
				SetCurrentValue(DataToolTipGroupedPositionModeXProperty, this.Implementation.DataToolTipGroupedPositionModeX);
				SetCurrentValue(DataToolTipGroupedPositionModeYProperty, this.Implementation.DataToolTipGroupedPositionModeY);
				SetCurrentValue(DataToolTipGroupingModeProperty, this.Implementation.DataToolTipGroupingMode);
				SetCurrentValue(DataToolTipGroupRowMarginProperty, this.Implementation.DataToolTipGroupRowMargin);
				SetCurrentValue(DataToolTipGroupRowVisibleProperty, this.Implementation.DataToolTipGroupRowVisible);
				SetCurrentValue(DataToolTipGroupTextColorProperty, this.Implementation.DataToolTipGroupTextColor);
				SetCurrentValue(DataToolTipGroupTextMarginProperty, this.Implementation.DataToolTipGroupTextMargin);
				// DataToolTipGroupTextStyle itself has no dependency property. Instead, the style
				// object is read four times through FontUtil to fill family, size, weight and
				// style. In all ten groups the second argument is the same: "Verdana", 13,
				// FontWeights.Normal and FontStyles.Normal. Changing any of these constants means
				// editing it in the refresh list and in the matching switch case, or a full
				// refresh and a single-name change would disagree.
				SetCurrentValue(DataToolTipGroupTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipGroupTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipGroupTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipGroupTextStyle, 13));
				SetCurrentValue(DataToolTipGroupTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipGroupTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipGroupTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipGroupTextStyle, FontStyles.Normal));
				// The header format settings (culture, date, specifiers, format string and time)
				// are copied separately. Nothing here combines them, so a single-name change to
				// one of them does not re-copy the other four.
				SetCurrentValue(DataToolTipHeaderFormatCultureProperty, this.Implementation.DataToolTipHeaderFormatCulture);
				SetCurrentValue(DataToolTipHeaderFormatDateProperty, this.Implementation.DataToolTipHeaderFormatDate);
				SetCurrentValue(DataToolTipHeaderFormatSpecifiersProperty, this.Implementation.DataToolTipHeaderFormatSpecifiers);
				SetCurrentValue(DataToolTipHeaderFormatStringProperty, this.Implementation.DataToolTipHeaderFormatString);
				SetCurrentValue(DataToolTipHeaderFormatTimeProperty, this.Implementation.DataToolTipHeaderFormatTime);
				SetCurrentValue(DataToolTipHeaderRowMarginProperty, this.Implementation.DataToolTipHeaderRowMargin);
				SetCurrentValue(DataToolTipHeaderRowVisibleProperty, this.Implementation.DataToolTipHeaderRowVisible);
				SetCurrentValue(DataToolTipHeaderTextProperty, this.Implementation.DataToolTipHeaderText);
				SetCurrentValue(DataToolTipHeaderTextColorProperty, this.Implementation.DataToolTipHeaderTextColor);
				SetCurrentValue(DataToolTipHeaderTextMarginProperty, this.Implementation.DataToolTipHeaderTextMargin);
				// Header text goes through the same four-way split as the group text above, with
				// every call written out in full. Any change to how a style becomes font
				// properties has to be repeated by hand for each of the ten groups, in both
				// stages' lists.
				SetCurrentValue(DataToolTipHeaderTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipHeaderTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipHeaderTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipHeaderTextStyle, 13));
				SetCurrentValue(DataToolTipHeaderTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipHeaderTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipHeaderTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipHeaderTextStyle, FontStyles.Normal));
				// The included and excluded lists for columns and series are each copied as
				// separate properties. This method copies all four and does not reconcile an
				// included list with its excluded counterpart.
				SetCurrentValue(DataToolTipIncludedColumnsProperty, this.Implementation.DataToolTipIncludedColumns);
				SetCurrentValue(DataToolTipIncludedSeriesProperty, this.Implementation.DataToolTipIncludedSeries);
				SetCurrentValue(DataToolTipLabelDisplayModeProperty, this.Implementation.DataToolTipLabelDisplayMode);
				SetCurrentValue(DataToolTipLabelTextColorProperty, this.Implementation.DataToolTipLabelTextColor);
				SetCurrentValue(DataToolTipLabelTextMarginProperty, this.Implementation.DataToolTipLabelTextMargin);
				// The label text group follows the same split. The label has colour, margin,
				// display mode and style mirrored, and the style again yields four dependency
				// properties that a single DataToolTipLabelTextStyle change refreshes together.
				SetCurrentValue(DataToolTipLabelTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipLabelTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipLabelTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipLabelTextStyle, 13));
				SetCurrentValue(DataToolTipLabelTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipLabelTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipLabelTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipLabelTextStyle, FontStyles.Normal));
				// The current X and Y position offsets are mirrored separately from the default
				// offsets copied earlier in the block. Both pairs end up on the control, and a
				// change to one pair does not touch the other.
				SetCurrentValue(DataToolTipPositionOffsetXProperty, this.Implementation.DataToolTipPositionOffsetX);
				SetCurrentValue(DataToolTipPositionOffsetYProperty, this.Implementation.DataToolTipPositionOffsetY);
				SetCurrentValue(DataToolTipShouldUpdateWhenSeriesDataChangesProperty, this.Implementation.DataToolTipShouldUpdateWhenSeriesDataChanges);
				// Summary rows have four separately styled parts, each with its own colour: label,
				// title, units and value. Label, title and units also mirror their text, and the
				// title additionally mirrors a margin. The value part mirrors only its colour and
				// style.
				SetCurrentValue(DataToolTipSummaryLabelTextProperty, this.Implementation.DataToolTipSummaryLabelText);
				SetCurrentValue(DataToolTipSummaryLabelTextColorProperty, this.Implementation.DataToolTipSummaryLabelTextColor);
				SetCurrentValue(DataToolTipSummaryLabelTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryLabelTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipSummaryLabelTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryLabelTextStyle, 13));
				SetCurrentValue(DataToolTipSummaryLabelTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryLabelTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipSummaryLabelTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryLabelTextStyle, FontStyles.Normal));
				SetCurrentValue(DataToolTipSummaryRowMarginProperty, this.Implementation.DataToolTipSummaryRowMargin);
				SetCurrentValue(DataToolTipSummaryTitleTextProperty, this.Implementation.DataToolTipSummaryTitleText);
				SetCurrentValue(DataToolTipSummaryTitleTextColorProperty, this.Implementation.DataToolTipSummaryTitleTextColor);
				SetCurrentValue(DataToolTipSummaryTitleTextMarginProperty, this.Implementation.DataToolTipSummaryTitleTextMargin);
				SetCurrentValue(DataToolTipSummaryTitleTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryTitleTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipSummaryTitleTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryTitleTextStyle, 13));
				SetCurrentValue(DataToolTipSummaryTitleTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryTitleTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipSummaryTitleTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryTitleTextStyle, FontStyles.Normal));
				// DataToolTipSummaryType sits among the summary text settings but is a single
				// plain copy, with no font split attached.
				SetCurrentValue(DataToolTipSummaryTypeProperty, this.Implementation.DataToolTipSummaryType);
				SetCurrentValue(DataToolTipSummaryUnitsTextProperty, this.Implementation.DataToolTipSummaryUnitsText);
				SetCurrentValue(DataToolTipSummaryUnitsTextColorProperty, this.Implementation.DataToolTipSummaryUnitsTextColor);
				SetCurrentValue(DataToolTipSummaryUnitsTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryUnitsTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipSummaryUnitsTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryUnitsTextStyle, 13));
				SetCurrentValue(DataToolTipSummaryUnitsTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryUnitsTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipSummaryUnitsTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryUnitsTextStyle, FontStyles.Normal));
				SetCurrentValue(DataToolTipSummaryValueTextColorProperty, this.Implementation.DataToolTipSummaryValueTextColor);
				// The summary value style is split like the others. Its four dependency properties
				// are the only font data the control gets for summary values, since no other
				// summary-value font setting is copied.
				SetCurrentValue(DataToolTipSummaryValueTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryValueTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipSummaryValueTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryValueTextStyle, 13));
				SetCurrentValue(DataToolTipSummaryValueTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryValueTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipSummaryValueTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryValueTextStyle, FontStyles.Normal));
				// The tooltip title part mirrors colour and margin directly, and its style is
				// split into four font properties like the other text parts.
				SetCurrentValue(DataToolTipTitleTextColorProperty, this.Implementation.DataToolTipTitleTextColor);
				SetCurrentValue(DataToolTipTitleTextMarginProperty, this.Implementation.DataToolTipTitleTextMargin);
				SetCurrentValue(DataToolTipTitleTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipTitleTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipTitleTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipTitleTextStyle, 13));
				SetCurrentValue(DataToolTipTitleTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipTitleTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipTitleTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipTitleTextStyle, FontStyles.Normal));
				SetCurrentValue(DataToolTipUnitsDisplayModeProperty, this.Implementation.DataToolTipUnitsDisplayMode);
				SetCurrentValue(DataToolTipUnitsTextProperty, this.Implementation.DataToolTipUnitsText);
				SetCurrentValue(DataToolTipUnitsTextColorProperty, this.Implementation.DataToolTipUnitsTextColor);
				SetCurrentValue(DataToolTipUnitsTextMarginProperty, this.Implementation.DataToolTipUnitsTextMargin);
				SetCurrentValue(DataToolTipUnitsTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipUnitsTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipUnitsTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipUnitsTextStyle, 13));
				SetCurrentValue(DataToolTipUnitsTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipUnitsTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipUnitsTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipUnitsTextStyle, FontStyles.Normal));
				// Value formatting comes as eight independent settings: abbreviation, culture,
				// maximum and minimum fractions, mode, specifiers, format string and grouping.
				// This method runs no range or ordering check between the fraction counts. The
				// control reports whatever pair Implementation holds.
				SetCurrentValue(DataToolTipValueFormatAbbreviationProperty, this.Implementation.DataToolTipValueFormatAbbreviation);
				SetCurrentValue(DataToolTipValueFormatCultureProperty, this.Implementation.DataToolTipValueFormatCulture);
				SetCurrentValue(DataToolTipValueFormatMaxFractionsProperty, this.Implementation.DataToolTipValueFormatMaxFractions);
				SetCurrentValue(DataToolTipValueFormatMinFractionsProperty, this.Implementation.DataToolTipValueFormatMinFractions);
				SetCurrentValue(DataToolTipValueFormatModeProperty, this.Implementation.DataToolTipValueFormatMode);
				SetCurrentValue(DataToolTipValueFormatSpecifiersProperty, this.Implementation.DataToolTipValueFormatSpecifiers);
				SetCurrentValue(DataToolTipValueFormatStringProperty, this.Implementation.DataToolTipValueFormatString);
				SetCurrentValue(DataToolTipValueFormatUseGroupingProperty, this.Implementation.DataToolTipValueFormatUseGrouping);
				SetCurrentValue(DataToolTipValueRowMarginProperty, this.Implementation.DataToolTipValueRowMargin);
				SetCurrentValue(DataToolTipValueRowVisibleProperty, this.Implementation.DataToolTipValueRowVisible);
				SetCurrentValue(DataToolTipValueTextColorProperty, this.Implementation.DataToolTipValueTextColor);
				SetCurrentValue(DataToolTipValueTextMarginProperty, this.Implementation.DataToolTipValueTextMargin);
				// The value text style is the last of the ten font groups in the refresh list. Its
				// four writes use the same constants as every other group.
				SetCurrentValue(DataToolTipValueTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipValueTextStyle, "Verdana"));
				SetCurrentValue(DataToolTipValueTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipValueTextStyle, 13));
				SetCurrentValue(DataToolTipValueTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipValueTextStyle, FontWeights.Normal));
				SetCurrentValue(DataToolTipValueTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipValueTextStyle, FontStyles.Normal));
				SetCurrentValue(DataToolTipValueTextUseSeriesColorsProperty, this.Implementation.DataToolTipValueTextUseSeriesColors);
				SetCurrentValue(DataToolTipValueTextWhenMissingDataProperty, this.Implementation.DataToolTipValueTextWhenMissingData);
				// DomainType is the fourth read-only property in this list. As before, it can only
				// be written through its key.
				SetValue(DomainTypePropertyKey, this.Implementation.DomainType);
				// ExcludedProperties and IncludedProperties, copied further down, are mirrored
				// without any check between them, just like the tooltip column and series lists.
				SetCurrentValue(ExcludedPropertiesProperty, this.Implementation.ExcludedProperties);
				// The final value annotation settings (background, precision, text colour,
				// visibility) are plain copies. On a single-name change, each one refreshes only
				// itself.
				SetCurrentValue(FinalValueAnnotationsBackgroundProperty, this.Implementation.FinalValueAnnotationsBackground);
				SetCurrentValue(FinalValueAnnotationsPrecisionProperty, this.Implementation.FinalValueAnnotationsPrecision);
				SetCurrentValue(FinalValueAnnotationsTextColorProperty, this.Implementation.FinalValueAnnotationsTextColor);
				SetCurrentValue(FinalValueAnnotationsVisibleProperty, this.Implementation.FinalValueAnnotationsVisible);
				// Focus, highlighting and selection each mirror a mode and a transition duration,
				// along with a brush and/or a behavior. The three families are independent here,
				// so, for example, a HighlightingMode change leaves FocusMode and SelectionMode as
				// they were.
				SetCurrentValue(FocusBrushProperty, this.Implementation.FocusBrush);
				SetCurrentValue(FocusModeProperty, this.Implementation.FocusMode);
				SetCurrentValue(FocusTransitionDurationProperty, this.Implementation.FocusTransitionDuration);
				SetCurrentValue(GroupSortsProperty, this.Implementation.GroupSorts);
				// HighlightedItemsSource is copied from its own Implementation property.
				// ActualHighlightedItemsSource, written at the top through its key, is read from a
				// different property. A single-name change to one of them does not refresh the
				// other.
				SetCurrentValue(HighlightedItemsSourceProperty, this.Implementation.HighlightedItemsSource);
				SetCurrentValue(HighlightedLegendItemVisibilityProperty, this.Implementation.HighlightedLegendItemVisibility);
				SetCurrentValue(HighlightedValuesDisplayModeProperty, this.Implementation.HighlightedValuesDisplayMode);
				SetCurrentValue(HighlightingBehaviorProperty, this.Implementation.HighlightingBehavior);
				SetCurrentValue(HighlightingModeProperty, this.Implementation.HighlightingMode);
				SetCurrentValue(HighlightingTransitionDurationProperty, this.Implementation.HighlightingTransitionDuration);
				// The horizontal and vertical scrollbar groups copy the same eleven settings. The
				// exception is size: the horizontal group has a height, and the vertical group,
				// further down, has a width. Each orientation is mirrored only from its own
				// Implementation properties.
				SetCurrentValue(HorizontalViewScrollbarCornerRadiusProperty, this.Implementation.HorizontalViewScrollbarCornerRadius);
				SetCurrentValue(HorizontalViewScrollbarFillProperty, this.Implementation.HorizontalViewScrollbarFill);
				SetCurrentValue(HorizontalViewScrollbarHeightProperty, this.Implementation.HorizontalViewScrollbarHeight);
				SetCurrentValue(HorizontalViewScrollbarInsetProperty, this.Implementation.HorizontalViewScrollbarInset);
				SetCurrentValue(HorizontalViewScrollbarMaxOpacityProperty, this.Implementation.HorizontalViewScrollbarMaxOpacity);
				SetCurrentValue(HorizontalViewScrollbarModeProperty, this.Implementation.HorizontalViewScrollbarMode);
				SetCurrentValue(HorizontalViewScrollbarOutlineProperty, this.Implementation.HorizontalViewScrollbarOutline);
				SetCurrentValue(HorizontalViewScrollbarPositionProperty, this.Implementation.HorizontalViewScrollbarPosition);
				SetCurrentValue(HorizontalViewScrollbarShouldAddAutoTrackInsetsProperty, this.Implementation.HorizontalViewScrollbarShouldAddAutoTrackInsets);
				SetCurrentValue(HorizontalViewScrollbarStrokeThicknessProperty, this.Implementation.HorizontalViewScrollbarStrokeThickness);
				SetCurrentValue(HorizontalViewScrollbarTrackEndInsetProperty, this.Implementation.HorizontalViewScrollbarTrackEndInset);
				SetCurrentValue(HorizontalViewScrollbarTrackStartInsetProperty, this.Implementation.HorizontalViewScrollbarTrackStartInset);
				SetCurrentValue(IncludedPropertiesProperty, this.Implementation.IncludedProperties);
				// The Initial settings (filter, groups, highlight filter, sorts and summaries) are
				// copied under their short names. Their Expressions and Descriptions forms are
				// never written by this method and appear only in the notification switch at the
				// end.
				SetCurrentValue(InitialFilterProperty, this.Implementation.InitialFilter);
				SetCurrentValue(InitialGroupsProperty, this.Implementation.InitialGroups);
				SetCurrentValue(InitialHighlightFilterProperty, this.Implementation.InitialHighlightFilter);
				SetCurrentValue(InitialSortsProperty, this.Implementation.InitialSorts);
				SetCurrentValue(InitialSummariesProperty, this.Implementation.InitialSummaries);
				SetCurrentValue(InvalidateActionsProperty, this.Implementation.InvalidateActions);
				// IsDetached is the fifth key-written, read-only property. Like the others, it is
				// refreshed here and in its own switch case, never through SetCurrentValue.
				SetValue(IsDetachedPropertyKey, this.Implementation.IsDetached);
				// Horizontal and vertical zoom flags are copied separately. Enabling zoom on one
				// axis on Implementation changes only that axis's dependency property.
				SetCurrentValue(IsHorizontalZoomEnabledProperty, this.Implementation.IsHorizontalZoomEnabled);
				SetCurrentValue(IsSeriesHighlightingEnabledProperty, this.Implementation.IsSeriesHighlightingEnabled);
				SetCurrentValue(IsVerticalZoomEnabledProperty, this.Implementation.IsVerticalZoomEnabled);
				// ItemsSource mirrors the writable source. ActualItemsSource, near the top, reads
				// a different Implementation property through its key.
				SetCurrentValue(ItemsSourceProperty, this.Implementation.ItemsSource);
				SetCurrentValue(LegendProperty, this.Implementation.Legend);
				SetCurrentValue(LegendHighlightingModeProperty, this.Implementation.LegendHighlightingMode);
				SetCurrentValue(LegendItemBadgeModeProperty, this.Implementation.LegendItemBadgeMode);
				SetCurrentValue(LegendItemBadgeShapeProperty, this.Implementation.LegendItemBadgeShape);
				// The marker settings (automatic behavior, brushes, fill mode and opacity, maximum
				// count, outline mode, outlines, thickness, types) are copied without validation.
				// For example, whatever MarkerMaxCount Implementation holds, zero included, is
				// passed straight to the control.
				SetCurrentValue(MarkerAutomaticBehaviorProperty, this.Implementation.MarkerAutomaticBehavior);
				SetCurrentValue(MarkerBrushesProperty, this.Implementation.MarkerBrushes);
				SetCurrentValue(MarkerFillModeProperty, this.Implementation.MarkerFillMode);
				SetCurrentValue(MarkerFillOpacityProperty, this.Implementation.MarkerFillOpacity);
				SetCurrentValue(MarkerMaxCountProperty, this.Implementation.MarkerMaxCount);
				SetCurrentValue(MarkerOutlineModeProperty, this.Implementation.MarkerOutlineMode);
				SetCurrentValue(MarkerOutlinesProperty, this.Implementation.MarkerOutlines);
				SetCurrentValue(MarkerThicknessProperty, this.Implementation.MarkerThickness);
				SetCurrentValue(MarkerTypesProperty, this.Implementation.MarkerTypes);
				SetCurrentValue(OutlineModeProperty, this.Implementation.OutlineMode);
				SetCurrentValue(OutlinesProperty, this.Implementation.Outlines);
				// PlotAreaMargin is copied independently of the computed and per-series margin
				// modes. This method does not combine the margin and the modes into any derived
				// value.
				SetCurrentValue(PlotAreaMarginProperty, this.Implementation.PlotAreaMargin);
				SetCurrentValue(ResolutionProperty, this.Implementation.Resolution);
				SetCurrentValue(SelectionBehaviorProperty, this.Implementation.SelectionBehavior);
				SetCurrentValue(SelectionBrushProperty, this.Implementation.SelectionBrush);
				SetCurrentValue(SelectionModeProperty, this.Implementation.SelectionMode);
				SetCurrentValue(SelectionTransitionDurationProperty, this.Implementation.SelectionTransitionDuration);
				SetCurrentValue(SeriesPlotAreaMarginHorizontalModeProperty, this.Implementation.SeriesPlotAreaMarginHorizontalMode);
				SetCurrentValue(SeriesPlotAreaMarginVerticalModeProperty, this.Implementation.SeriesPlotAreaMarginVerticalMode);
				SetCurrentValue(ShouldAvoidAxisAnnotationCollisionsProperty, this.Implementation.ShouldAvoidAxisAnnotationCollisions);
				// The two mock-data flags are mirrored separately, so the skeleton-style flag is
				// copied even when ShouldDisplayMockData is false.
				SetCurrentValue(ShouldDisplayMockDataProperty, this.Implementation.ShouldDisplayMockData);
				SetCurrentValue(ShouldPanOnMaximumZoomProperty, this.Implementation.ShouldPanOnMaximumZoom);
				SetCurrentValue(ShouldUseSkeletonStyleForMockDataProperty, this.Implementation.ShouldUseSkeletonStyleForMockData);
				// The title and subtitle fonts are copied as ready-made family, size, stretch,
				// style and weight properties straight from Implementation. The tooltip fonts
				// above are different: they are split out of a style object. So no FontUtil
				// constants apply to the title or subtitle.
				SetCurrentValue(SubtitleProperty, this.Implementation.Subtitle);
				SetCurrentValue(SubtitleAlignmentProperty, this.Implementation.SubtitleAlignment);
				SetCurrentValue(SubtitleFontFamilyProperty, this.Implementation.SubtitleFontFamily);
				SetCurrentValue(SubtitleFontSizeProperty, this.Implementation.SubtitleFontSize);
				SetCurrentValue(SubtitleFontStretchProperty, this.Implementation.SubtitleFontStretch);
				SetCurrentValue(SubtitleFontStyleProperty, this.Implementation.SubtitleFontStyle);
				SetCurrentValue(SubtitleFontWeightProperty, this.Implementation.SubtitleFontWeight);
				SetCurrentValue(SubtitleForegroundProperty, this.Implementation.SubtitleForeground);
				SetCurrentValue(SubtitleMarginProperty, this.Implementation.SubtitleMargin);
				SetCurrentValue(ThicknessProperty, this.Implementation.Thickness);
				// The title group repeats the subtitle's nine settings one for one. That symmetry
				// holds in the single-name switch as well, where each setting has its own case.
				SetCurrentValue(TitleProperty, this.Implementation.Title);
				SetCurrentValue(TitleAlignmentProperty, this.Implementation.TitleAlignment);
				SetCurrentValue(TitleFontFamilyProperty, this.Implementation.TitleFontFamily);
				SetCurrentValue(TitleFontSizeProperty, this.Implementation.TitleFontSize);
				SetCurrentValue(TitleFontStretchProperty, this.Implementation.TitleFontStretch);
				SetCurrentValue(TitleFontStyleProperty, this.Implementation.TitleFontStyle);
				SetCurrentValue(TitleFontWeightProperty, this.Implementation.TitleFontWeight);
				SetCurrentValue(TitleForegroundProperty, this.Implementation.TitleForeground);
				SetCurrentValue(TitleMarginProperty, this.Implementation.TitleMargin);
				SetCurrentValue(ToolTipsProperty, this.Implementation.ToolTips);
				SetCurrentValue(ToolTipStyleProperty, this.Implementation.ToolTipStyle);
				SetCurrentValue(ToolTipTypeProperty, this.Implementation.ToolTipType);
				// Transition timing comes in three sets (general, in and out), each with a
				// duration and an easing function. All six are copied individually, so a change to
				// TransitionInDuration leaves the general and out durations untouched.
				SetCurrentValue(TransitionDurationProperty, this.Implementation.TransitionDuration);
				SetCurrentValue(TransitionEasingFunctionProperty, this.Implementation.TransitionEasingFunction);
				SetCurrentValue(TransitionInDurationProperty, this.Implementation.TransitionInDuration);
				SetCurrentValue(TransitionInEasingFunctionProperty, this.Implementation.TransitionInEasingFunction);
				SetCurrentValue(TransitionOutDurationProperty, this.Implementation.TransitionOutDuration);
				SetCurrentValue(TransitionOutEasingFunctionProperty, this.Implementation.TransitionOutEasingFunction);
				// The trend line settings (brushes, period, thickness, type) are plain copies. The
				// period is passed on as is, with no bounds applied here.
				SetCurrentValue(TrendLineBrushesProperty, this.Implementation.TrendLineBrushes);
				SetCurrentValue(TrendLinePeriodProperty, this.Implementation.TrendLinePeriod);
				SetCurrentValue(TrendLineThicknessProperty, this.Implementation.TrendLineThickness);
				SetCurrentValue(TrendLineTypeProperty, this.Implementation.TrendLineType);
				SetCurrentValue(UnknownValuePlottingProperty, this.Implementation.UnknownValuePlotting);
				SetCurrentValue(UseValueForAutoCalloutLabelsProperty, this.Implementation.UseValueForAutoCalloutLabels);
				// ValueLines and its brushes and thickness are mirrored as three separate
				// properties.
				SetCurrentValue(ValueLinesProperty, this.Implementation.ValueLines);
				SetCurrentValue(ValueLinesBrushesProperty, this.Implementation.ValueLinesBrushes);
				SetCurrentValue(ValueLinesThicknessProperty, this.Implementation.ValueLinesThickness);
				// The vertical scrollbar mirror starts here. It lists the same settings as the
				// horizontal group, with a width copied at the end instead of a height.
				SetCurrentValue(VerticalViewScrollbarCornerRadiusProperty, this.Implementation.VerticalViewScrollbarCornerRadius);
				SetCurrentValue(VerticalViewScrollbarFillProperty, this.Implementation.VerticalViewScrollbarFill);
				SetCurrentValue(VerticalViewScrollbarInsetProperty, this.Implementation.VerticalViewScrollbarInset);
				SetCurrentValue(VerticalViewScrollbarMaxOpacityProperty, this.Implementation.VerticalViewScrollbarMaxOpacity);
				SetCurrentValue(VerticalViewScrollbarModeProperty, this.Implementation.VerticalViewScrollbarMode);
				SetCurrentValue(VerticalViewScrollbarOutlineProperty, this.Implementation.VerticalViewScrollbarOutline);
				SetCurrentValue(VerticalViewScrollbarPositionProperty, this.Implementation.VerticalViewScrollbarPosition);
				SetCurrentValue(VerticalViewScrollbarShouldAddAutoTrackInsetsProperty, this.Implementation.VerticalViewScrollbarShouldAddAutoTrackInsets);
				SetCurrentValue(VerticalViewScrollbarStrokeThicknessProperty, this.Implementation.VerticalViewScrollbarStrokeThickness);
				SetCurrentValue(VerticalViewScrollbarTrackEndInsetProperty, this.Implementation.VerticalViewScrollbarTrackEndInset);
				SetCurrentValue(VerticalViewScrollbarTrackStartInsetProperty, this.Implementation.VerticalViewScrollbarTrackStartInset);
				SetCurrentValue(VerticalViewScrollbarWidthProperty, this.Implementation.VerticalViewScrollbarWidth);
				// Viewport is the last of the six key-written, read-only properties.
				SetValue(ViewportPropertyKey, this.Implementation.Viewport);
				// WindowRect is copied before its minimum sizes, and none of these values are
				// adjusted here. If Implementation holds a rectangle smaller than the minimums,
				// the control receives both as they stand.
				SetCurrentValue(WindowRectProperty, this.Implementation.WindowRect);
				SetCurrentValue(WindowRectMinHeightProperty, this.Implementation.WindowRectMinHeight);
				SetCurrentValue(WindowRectMinWidthProperty, this.Implementation.WindowRectMinWidth);
				SetCurrentValue(WindowSizeMinHeightProperty, this.Implementation.WindowSizeMinHeight);
				SetCurrentValue(WindowSizeMinWidthProperty, this.Implementation.WindowSizeMinWidth);
			}
			else
			{
				// A specific name selects exactly one case. That case re-reads only the property
				// it names from Implementation, so a Title change costs one write instead of the
				// refresh branch's more than two hundred. A name with no case leaves every
				// dependency property untouched and falls through to the notification stage.
				switch (propertyName)
				{
					// The three read-only sources at the top of the switch use their keys,
					// matching the refresh list. Any property moved between read-only and writable
					// has to change in both places together.
					case "ActualBrushes":
						SetValue(ActualBrushesPropertyKey, this.Implementation.ActualBrushes);
						break;
					case "ActualHighlightedItemsSource":
						SetValue(ActualHighlightedItemsSourcePropertyKey, this.Implementation.ActualHighlightedItemsSource);
						break;
					case "ActualItemsSource":
						SetValue(ActualItemsSourcePropertyKey, this.Implementation.ActualItemsSource);
						break;
					// The ActualOutlines case uses SetCurrentValue, mirroring its refresh-list
					// entry rather than the key-based pattern of the three cases above it.
					case "ActualOutlines":
						SetCurrentValue(ActualOutlinesProperty, this.Implementation.ActualOutlines);
						break;
					case "AlignsGridLinesToPixels":
						SetCurrentValue(AlignsGridLinesToPixelsProperty, this.Implementation.AlignsGridLinesToPixels);
						break;
					case "AnimateSeriesWhenAxisRangeChanges":
						SetCurrentValue(AnimateSeriesWhenAxisRangeChangesProperty, this.Implementation.AnimateSeriesWhenAxisRangeChanges);
						break;
					case "AreaFillOpacity":
						SetCurrentValue(AreaFillOpacityProperty, this.Implementation.AreaFillOpacity);
						break;
					case "AutoCalloutsVisible":
						SetCurrentValue(AutoCalloutsVisibleProperty, this.Implementation.AutoCalloutsVisible);
						break;
					case "Brushes":
						SetCurrentValue(BrushesProperty, this.Implementation.Brushes);
						break;
					// Each callout case copies one setting. A CalloutsItemsSource change, for
					// example, does not re-copy the member path settings next to it; those refresh
					// only when their own names arrive.
					case "CalloutCollisionMode":
						SetCurrentValue(CalloutCollisionModeProperty, this.Implementation.CalloutCollisionMode);
						break;
					case "CalloutsAllowedPositions":
						SetCurrentValue(CalloutsAllowedPositionsProperty, this.Implementation.CalloutsAllowedPositions);
						break;
					case "CalloutsAutoLabelPrecision":
						SetCurrentValue(CalloutsAutoLabelPrecisionProperty, this.Implementation.CalloutsAutoLabelPrecision);
						break;
					case "CalloutsBackground":
						SetCurrentValue(CalloutsBackgroundProperty, this.Implementation.CalloutsBackground);
						break;
					case "CalloutsContentMemberPath":
						SetCurrentValue(CalloutsContentMemberPathProperty, this.Implementation.CalloutsContentMemberPath);
						break;
					case "CalloutsItemsSource":
						SetCurrentValue(CalloutsItemsSourceProperty, this.Implementation.CalloutsItemsSource);
						break;
					case "CalloutsLabelMemberPath":
						SetCurrentValue(CalloutsLabelMemberPathProperty, this.Implementation.CalloutsLabelMemberPath);
						break;
					case "CalloutsStrokeThickness":
						SetCurrentValue(CalloutsStrokeThicknessProperty, this.Implementation.CalloutsStrokeThickness);
						break;
					case "CalloutStyleUpdatingEventEnabled":
						SetCurrentValue(CalloutStyleUpdatingEventEnabledProperty, this.Implementation.CalloutStyleUpdatingEventEnabled);
						break;
					case "CalloutsUseAutoContrastingLabelColors":
						SetCurrentValue(CalloutsUseAutoContrastingLabelColorsProperty, this.Implementation.CalloutsUseAutoContrastingLabelColors);
						break;
					case "CalloutsUseItemColorForFill":
						SetCurrentValue(CalloutsUseItemColorForFillProperty, this.Implementation.CalloutsUseItemColorForFill);
						break;
					case "CalloutsUseItemColorForOutline":
						SetCurrentValue(CalloutsUseItemColorForOutlineProperty, this.Implementation.CalloutsUseItemColorForOutline);
						break;
					case "CalloutsVisible":
						SetCurrentValue(CalloutsVisibleProperty, this.Implementation.CalloutsVisible);
						break;
					case "CalloutsXMemberPath":
						SetCurrentValue(CalloutsXMemberPathProperty, this.Implementation.CalloutsXMemberPath);
						break;
					case "CalloutsYMemberPath":
						SetCurrentValue(CalloutsYMemberPathProperty, this.Implementation.CalloutsYMemberPath);
						break;
					case "CommandCompleted":
						SetCurrentValue(CommandCompletedProperty, this.Implementation.CommandCompleted);
						break;
					case "ComputedPlotAreaMarginMode":
						SetCurrentValue(ComputedPlotAreaMarginModeProperty, this.Implementation.ComputedPlotAreaMarginMode);
						break;
					// Changing CrosshairsAnnotationXAxisPrecision updates only the X-axis
					// precision. The Y-axis counterpart case runs only when its own name arrives,
					// so the two can be out of step while one change is pending.
					case "CrosshairsAnnotationEnabled":
						SetCurrentValue(CrosshairsAnnotationEnabledProperty, this.Implementation.CrosshairsAnnotationEnabled);
						break;
					case "CrosshairsAnnotationXAxisBackground":
						SetCurrentValue(CrosshairsAnnotationXAxisBackgroundProperty, this.Implementation.CrosshairsAnnotationXAxisBackground);
						break;
					case "CrosshairsAnnotationXAxisPrecision":
						SetCurrentValue(CrosshairsAnnotationXAxisPrecisionProperty, this.Implementation.CrosshairsAnnotationXAxisPrecision);
						break;
					case "CrosshairsAnnotationXAxisTextColor":
						SetCurrentValue(CrosshairsAnnotationXAxisTextColorProperty, this.Implementation.CrosshairsAnnotationXAxisTextColor);
						break;
					case "CrosshairsAnnotationYAxisBackground":
						SetCurrentValue(CrosshairsAnnotationYAxisBackgroundProperty, this.Implementation.CrosshairsAnnotationYAxisBackground);
						break;
					case "CrosshairsAnnotationYAxisPrecision":
						SetCurrentValue(CrosshairsAnnotationYAxisPrecisionProperty, this.Implementation.CrosshairsAnnotationYAxisPrecision);
						break;
					case "CrosshairsAnnotationYAxisTextColor":
						SetCurrentValue(CrosshairsAnnotationYAxisTextColorProperty, this.Implementation.CrosshairsAnnotationYAxisTextColor);
						break;
					case "CrosshairsDisplayMode":
						SetCurrentValue(CrosshairsDisplayModeProperty, this.Implementation.CrosshairsDisplayMode);
						break;
					case "CrosshairsLineHorizontalStroke":
						SetCurrentValue(CrosshairsLineHorizontalStrokeProperty, this.Implementation.CrosshairsLineHorizontalStroke);
						break;
					case "CrosshairsLineThickness":
						SetCurrentValue(CrosshairsLineThicknessProperty, this.Implementation.CrosshairsLineThickness);
						break;
					case "CrosshairsLineVerticalStroke":
						SetCurrentValue(CrosshairsLineVerticalStrokeProperty, this.Implementation.CrosshairsLineVerticalStroke);
						break;
					case "CrosshairsSnapToData":
						SetCurrentValue(CrosshairsSnapToDataProperty, this.Implementation.CrosshairsSnapToData);
						break;
					// From here on, each single-setting tooltip case copies one value. Each has a
					// matching entry in the notification switch, so the setting is both copied and
					// announced.
					case "DataToolTipBadgeMargin":
						SetCurrentValue(DataToolTipBadgeMarginProperty, this.Implementation.DataToolTipBadgeMargin);
						break;
					case "DataToolTipBadgeShape":
						SetCurrentValue(DataToolTipBadgeShapeProperty, this.Implementation.DataToolTipBadgeShape);
						break;
					case "DataToolTipDefaultPositionOffsetX":
						SetCurrentValue(DataToolTipDefaultPositionOffsetXProperty, this.Implementation.DataToolTipDefaultPositionOffsetX);
						break;
					case "DataToolTipDefaultPositionOffsetY":
						SetCurrentValue(DataToolTipDefaultPositionOffsetYProperty, this.Implementation.DataToolTipDefaultPositionOffsetY);
						break;
					case "DataToolTipExcludedColumns":
						SetCurrentValue(DataToolTipExcludedColumnsProperty, this.Implementation.DataToolTipExcludedColumns);
						break;
					case "DataToolTipExcludedSeries":
						SetCurrentValue(DataToolTipExcludedSeriesProperty, this.Implementation.DataToolTipExcludedSeries);
						break;
					case "DataToolTipGroupedPositionModeX":
						SetCurrentValue(DataToolTipGroupedPositionModeXProperty, this.Implementation.DataToolTipGroupedPositionModeX);
						break;
					case "DataToolTipGroupedPositionModeY":
						SetCurrentValue(DataToolTipGroupedPositionModeYProperty, this.Implementation.DataToolTipGroupedPositionModeY);
						break;
					case "DataToolTipGroupingMode":
						SetCurrentValue(DataToolTipGroupingModeProperty, this.Implementation.DataToolTipGroupingMode);
						break;
					case "DataToolTipGroupRowMargin":
						SetCurrentValue(DataToolTipGroupRowMarginProperty, this.Implementation.DataToolTipGroupRowMargin);
						break;
					case "DataToolTipGroupRowVisible":
						SetCurrentValue(DataToolTipGroupRowVisibleProperty, this.Implementation.DataToolTipGroupRowVisible);
						break;
					case "DataToolTipGroupTextColor":
						SetCurrentValue(DataToolTipGroupTextColorProperty, this.Implementation.DataToolTipGroupTextColor);
						break;
					case "DataToolTipGroupTextMargin":
						SetCurrentValue(DataToolTipGroupTextMarginProperty, this.Implementation.DataToolTipGroupTextMargin);
						break;
					// A style change is the one kind of case that writes several properties. All
					// four facets are recomputed from the new style object, because the control
					// keeps no copy of the style itself. For example, a DataToolTipGroupTextStyle
					// change rewrites the four DataToolTipGroupText font properties, and the
					// notification switch then announces those four names instead of the style
					// name.
					case "DataToolTipGroupTextStyle":
						SetCurrentValue(DataToolTipGroupTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipGroupTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipGroupTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipGroupTextStyle, 13));
						SetCurrentValue(DataToolTipGroupTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipGroupTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipGroupTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipGroupTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipHeaderFormatCulture":
						SetCurrentValue(DataToolTipHeaderFormatCultureProperty, this.Implementation.DataToolTipHeaderFormatCulture);
						break;
					case "DataToolTipHeaderFormatDate":
						SetCurrentValue(DataToolTipHeaderFormatDateProperty, this.Implementation.DataToolTipHeaderFormatDate);
						break;
					case "DataToolTipHeaderFormatSpecifiers":
						SetCurrentValue(DataToolTipHeaderFormatSpecifiersProperty, this.Implementation.DataToolTipHeaderFormatSpecifiers);
						break;
					case "DataToolTipHeaderFormatString":
						SetCurrentValue(DataToolTipHeaderFormatStringProperty, this.Implementation.DataToolTipHeaderFormatString);
						break;
					case "DataToolTipHeaderFormatTime":
						SetCurrentValue(DataToolTipHeaderFormatTimeProperty, this.Implementation.DataToolTipHeaderFormatTime);
						break;
					case "DataToolTipHeaderRowMargin":
						SetCurrentValue(DataToolTipHeaderRowMarginProperty, this.Implementation.DataToolTipHeaderRowMargin);
						break;
					case "DataToolTipHeaderRowVisible":
						SetCurrentValue(DataToolTipHeaderRowVisibleProperty, this.Implementation.DataToolTipHeaderRowVisible);
						break;
					case "DataToolTipHeaderText":
						SetCurrentValue(DataToolTipHeaderTextProperty, this.Implementation.DataToolTipHeaderText);
						break;
					case "DataToolTipHeaderTextColor":
						SetCurrentValue(DataToolTipHeaderTextColorProperty, this.Implementation.DataToolTipHeaderTextColor);
						break;
					case "DataToolTipHeaderTextMargin":
						SetCurrentValue(DataToolTipHeaderTextMarginProperty, this.Implementation.DataToolTipHeaderTextMargin);
						break;
					// This case performs the same four-facet recomputation for the header. Its
					// FontUtil arguments match the header lines in the refresh list, so a full
					// refresh and a single style change give identical values.
					case "DataToolTipHeaderTextStyle":
						SetCurrentValue(DataToolTipHeaderTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipHeaderTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipHeaderTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipHeaderTextStyle, 13));
						SetCurrentValue(DataToolTipHeaderTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipHeaderTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipHeaderTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipHeaderTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipIncludedColumns":
						SetCurrentValue(DataToolTipIncludedColumnsProperty, this.Implementation.DataToolTipIncludedColumns);
						break;
					case "DataToolTipIncludedSeries":
						SetCurrentValue(DataToolTipIncludedSeriesProperty, this.Implementation.DataToolTipIncludedSeries);
						break;
					case "DataToolTipLabelDisplayMode":
						SetCurrentValue(DataToolTipLabelDisplayModeProperty, this.Implementation.DataToolTipLabelDisplayMode);
						break;
					case "DataToolTipLabelTextColor":
						SetCurrentValue(DataToolTipLabelTextColorProperty, this.Implementation.DataToolTipLabelTextColor);
						break;
					case "DataToolTipLabelTextMargin":
						SetCurrentValue(DataToolTipLabelTextMarginProperty, this.Implementation.DataToolTipLabelTextMargin);
						break;
					// Label style case: the four label font properties are always refreshed
					// together, even if only one aspect of the style object changed.
					case "DataToolTipLabelTextStyle":
						SetCurrentValue(DataToolTipLabelTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipLabelTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipLabelTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipLabelTextStyle, 13));
						SetCurrentValue(DataToolTipLabelTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipLabelTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipLabelTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipLabelTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipPositionOffsetX":
						SetCurrentValue(DataToolTipPositionOffsetXProperty, this.Implementation.DataToolTipPositionOffsetX);
						break;
					case "DataToolTipPositionOffsetY":
						SetCurrentValue(DataToolTipPositionOffsetYProperty, this.Implementation.DataToolTipPositionOffsetY);
						break;
					case "DataToolTipShouldUpdateWhenSeriesDataChanges":
						SetCurrentValue(DataToolTipShouldUpdateWhenSeriesDataChangesProperty, this.Implementation.DataToolTipShouldUpdateWhenSeriesDataChanges);
						break;
					case "DataToolTipSummaryLabelText":
						SetCurrentValue(DataToolTipSummaryLabelTextProperty, this.Implementation.DataToolTipSummaryLabelText);
						break;
					case "DataToolTipSummaryLabelTextColor":
						SetCurrentValue(DataToolTipSummaryLabelTextColorProperty, this.Implementation.DataToolTipSummaryLabelTextColor);
						break;
					// The summary label, title, units and value styles each have their own case. A
					// change to one summary part's style never touches the font properties of the
					// other three.
					case "DataToolTipSummaryLabelTextStyle":
						SetCurrentValue(DataToolTipSummaryLabelTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryLabelTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipSummaryLabelTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryLabelTextStyle, 13));
						SetCurrentValue(DataToolTipSummaryLabelTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryLabelTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipSummaryLabelTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryLabelTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipSummaryRowMargin":
						SetCurrentValue(DataToolTipSummaryRowMarginProperty, this.Implementation.DataToolTipSummaryRowMargin);
						break;
					case "DataToolTipSummaryTitleText":
						SetCurrentValue(DataToolTipSummaryTitleTextProperty, this.Implementation.DataToolTipSummaryTitleText);
						break;
					case "DataToolTipSummaryTitleTextColor":
						SetCurrentValue(DataToolTipSummaryTitleTextColorProperty, this.Implementation.DataToolTipSummaryTitleTextColor);
						break;
					case "DataToolTipSummaryTitleTextMargin":
						SetCurrentValue(DataToolTipSummaryTitleTextMarginProperty, this.Implementation.DataToolTipSummaryTitleTextMargin);
						break;
					case "DataToolTipSummaryTitleTextStyle":
						SetCurrentValue(DataToolTipSummaryTitleTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryTitleTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipSummaryTitleTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryTitleTextStyle, 13));
						SetCurrentValue(DataToolTipSummaryTitleTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryTitleTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipSummaryTitleTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryTitleTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipSummaryType":
						SetCurrentValue(DataToolTipSummaryTypeProperty, this.Implementation.DataToolTipSummaryType);
						break;
					case "DataToolTipSummaryUnitsText":
						SetCurrentValue(DataToolTipSummaryUnitsTextProperty, this.Implementation.DataToolTipSummaryUnitsText);
						break;
					case "DataToolTipSummaryUnitsTextColor":
						SetCurrentValue(DataToolTipSummaryUnitsTextColorProperty, this.Implementation.DataToolTipSummaryUnitsTextColor);
						break;
					case "DataToolTipSummaryUnitsTextStyle":
						SetCurrentValue(DataToolTipSummaryUnitsTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryUnitsTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipSummaryUnitsTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryUnitsTextStyle, 13));
						SetCurrentValue(DataToolTipSummaryUnitsTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryUnitsTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipSummaryUnitsTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryUnitsTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipSummaryValueTextColor":
						SetCurrentValue(DataToolTipSummaryValueTextColorProperty, this.Implementation.DataToolTipSummaryValueTextColor);
						break;
					case "DataToolTipSummaryValueTextStyle":
						SetCurrentValue(DataToolTipSummaryValueTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipSummaryValueTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipSummaryValueTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipSummaryValueTextStyle, 13));
						SetCurrentValue(DataToolTipSummaryValueTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipSummaryValueTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipSummaryValueTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipSummaryValueTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipTitleTextColor":
						SetCurrentValue(DataToolTipTitleTextColorProperty, this.Implementation.DataToolTipTitleTextColor);
						break;
					case "DataToolTipTitleTextMargin":
						SetCurrentValue(DataToolTipTitleTextMarginProperty, this.Implementation.DataToolTipTitleTextMargin);
						break;
					// Title and units styles are handled the same way. The style object is re-read
					// once for each of the four facets within the case.
					case "DataToolTipTitleTextStyle":
						SetCurrentValue(DataToolTipTitleTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipTitleTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipTitleTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipTitleTextStyle, 13));
						SetCurrentValue(DataToolTipTitleTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipTitleTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipTitleTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipTitleTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipUnitsDisplayMode":
						SetCurrentValue(DataToolTipUnitsDisplayModeProperty, this.Implementation.DataToolTipUnitsDisplayMode);
						break;
					case "DataToolTipUnitsText":
						SetCurrentValue(DataToolTipUnitsTextProperty, this.Implementation.DataToolTipUnitsText);
						break;
					case "DataToolTipUnitsTextColor":
						SetCurrentValue(DataToolTipUnitsTextColorProperty, this.Implementation.DataToolTipUnitsTextColor);
						break;
					case "DataToolTipUnitsTextMargin":
						SetCurrentValue(DataToolTipUnitsTextMarginProperty, this.Implementation.DataToolTipUnitsTextMargin);
						break;
					case "DataToolTipUnitsTextStyle":
						SetCurrentValue(DataToolTipUnitsTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipUnitsTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipUnitsTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipUnitsTextStyle, 13));
						SetCurrentValue(DataToolTipUnitsTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipUnitsTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipUnitsTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipUnitsTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipValueFormatAbbreviation":
						SetCurrentValue(DataToolTipValueFormatAbbreviationProperty, this.Implementation.DataToolTipValueFormatAbbreviation);
						break;
					case "DataToolTipValueFormatCulture":
						SetCurrentValue(DataToolTipValueFormatCultureProperty, this.Implementation.DataToolTipValueFormatCulture);
						break;
					case "DataToolTipValueFormatMaxFractions":
						SetCurrentValue(DataToolTipValueFormatMaxFractionsProperty, this.Implementation.DataToolTipValueFormatMaxFractions);
						break;
					case "DataToolTipValueFormatMinFractions":
						SetCurrentValue(DataToolTipValueFormatMinFractionsProperty, this.Implementation.DataToolTipValueFormatMinFractions);
						break;
					case "DataToolTipValueFormatMode":
						SetCurrentValue(DataToolTipValueFormatModeProperty, this.Implementation.DataToolTipValueFormatMode);
						break;
					case "DataToolTipValueFormatSpecifiers":
						SetCurrentValue(DataToolTipValueFormatSpecifiersProperty, this.Implementation.DataToolTipValueFormatSpecifiers);
						break;
					case "DataToolTipValueFormatString":
						SetCurrentValue(DataToolTipValueFormatStringProperty, this.Implementation.DataToolTipValueFormatString);
						break;
					case "DataToolTipValueFormatUseGrouping":
						SetCurrentValue(DataToolTipValueFormatUseGroupingProperty, this.Implementation.DataToolTipValueFormatUseGrouping);
						break;
					case "DataToolTipValueRowMargin":
						SetCurrentValue(DataToolTipValueRowMarginProperty, this.Implementation.DataToolTipValueRowMargin);
						break;
					case "DataToolTipValueRowVisible":
						SetCurrentValue(DataToolTipValueRowVisibleProperty, this.Implementation.DataToolTipValueRowVisible);
						break;
					case "DataToolTipValueTextColor":
						SetCurrentValue(DataToolTipValueTextColorProperty, this.Implementation.DataToolTipValueTextColor);
						break;
					case "DataToolTipValueTextMargin":
						SetCurrentValue(DataToolTipValueTextMarginProperty, this.Implementation.DataToolTipValueTextMargin);
						break;
					// The value text style is the last style case. After it, no case writes more
					// than one property.
					case "DataToolTipValueTextStyle":
						SetCurrentValue(DataToolTipValueTextFontFamilyProperty, Infragistics.Reveal.FontUtil.GetFontFamily(this.Implementation.DataToolTipValueTextStyle, "Verdana"));
						SetCurrentValue(DataToolTipValueTextFontSizeProperty, Infragistics.Reveal.FontUtil.GetFontSize(this.Implementation.DataToolTipValueTextStyle, 13));
						SetCurrentValue(DataToolTipValueTextFontWeightProperty, Infragistics.Reveal.FontUtil.GetFontWeight(this.Implementation.DataToolTipValueTextStyle, FontWeights.Normal));
						SetCurrentValue(DataToolTipValueTextFontStyleProperty, Infragistics.Reveal.FontUtil.GetFontStyle(this.Implementation.DataToolTipValueTextStyle, FontStyles.Normal));
						break;
					case "DataToolTipValueTextUseSeriesColors":
						SetCurrentValue(DataToolTipValueTextUseSeriesColorsProperty, this.Implementation.DataToolTipValueTextUseSeriesColors);
						break;
					case "DataToolTipValueTextWhenMissingData":
						SetCurrentValue(DataToolTipValueTextWhenMissingDataProperty, this.Implementation.DataToolTipValueTextWhenMissingData);
						break;
					// A DomainType change arrives under its own name and is written through the
					// read-only key, exactly as in the refresh list.
					case "DomainType":
						SetValue(DomainTypePropertyKey, this.Implementation.DomainType);
						break;
					case "ExcludedProperties":
						SetCurrentValue(ExcludedPropertiesProperty, this.Implementation.ExcludedProperties);
						break;
					case "FinalValueAnnotationsBackground":
						SetCurrentValue(FinalValueAnnotationsBackgroundProperty, this.Implementation.FinalValueAnnotationsBackground);
						break;
					case "FinalValueAnnotationsPrecision":
						SetCurrentValue(FinalValueAnnotationsPrecisionProperty, this.Implementation.FinalValueAnnotationsPrecision);
						break;
					case "FinalValueAnnotationsTextColor":
						SetCurrentValue(FinalValueAnnotationsTextColorProperty, this.Implementation.FinalValueAnnotationsTextColor);
						break;
					case "FinalValueAnnotationsVisible":
						SetCurrentValue(FinalValueAnnotationsVisibleProperty, this.Implementation.FinalValueAnnotationsVisible);
						break;
					case "FocusBrush":
						SetCurrentValue(FocusBrushProperty, this.Implementation.FocusBrush);
						break;
					case "FocusMode":
						SetCurrentValue(FocusModeProperty, this.Implementation.FocusMode);
						break;
					case "FocusTransitionDuration":
						SetCurrentValue(FocusTransitionDurationProperty, this.Implementation.FocusTransitionDuration);
						break;
					case "GroupSorts":
						SetCurrentValue(GroupSortsProperty, this.Implementation.GroupSorts);
						break;
					// This case refreshes only HighlightedItemsSource.
					// ActualHighlightedItemsSource changes on the control only if Implementation
					// also raises that name.
					case "HighlightedItemsSource":
						SetCurrentValue(HighlightedItemsSourceProperty, this.Implementation.HighlightedItemsSource);
						break;
					case "HighlightedLegendItemVisibility":
						SetCurrentValue(HighlightedLegendItemVisibilityProperty, this.Implementation.HighlightedLegendItemVisibility);
						break;
					case "HighlightedValuesDisplayMode":
						SetCurrentValue(HighlightedValuesDisplayModeProperty, this.Implementation.HighlightedValuesDisplayMode);
						break;
					case "HighlightingBehavior":
						SetCurrentValue(HighlightingBehaviorProperty, this.Implementation.HighlightingBehavior);
						break;
					case "HighlightingMode":
						SetCurrentValue(HighlightingModeProperty, this.Implementation.HighlightingMode);
						break;
					case "HighlightingTransitionDuration":
						SetCurrentValue(HighlightingTransitionDurationProperty, this.Implementation.HighlightingTransitionDuration);
						break;
					// Horizontal scrollbar cases copy one setting each. For instance, a
					// HorizontalViewScrollbarMode change does not re-copy the fill, outline or
					// insets.
					case "HorizontalViewScrollbarCornerRadius":
						SetCurrentValue(HorizontalViewScrollbarCornerRadiusProperty, this.Implementation.HorizontalViewScrollbarCornerRadius);
						break;
					case "HorizontalViewScrollbarFill":
						SetCurrentValue(HorizontalViewScrollbarFillProperty, this.Implementation.HorizontalViewScrollbarFill);
						break;
					case "HorizontalViewScrollbarHeight":
						SetCurrentValue(HorizontalViewScrollbarHeightProperty, this.Implementation.HorizontalViewScrollbarHeight);
						break;
					case "HorizontalViewScrollbarInset":
						SetCurrentValue(HorizontalViewScrollbarInsetProperty, this.Implementation.HorizontalViewScrollbarInset);
						break;
					case "HorizontalViewScrollbarMaxOpacity":
						SetCurrentValue(HorizontalViewScrollbarMaxOpacityProperty, this.Implementation.HorizontalViewScrollbarMaxOpacity);
						break;
					case "HorizontalViewScrollbarMode":
						SetCurrentValue(HorizontalViewScrollbarModeProperty, this.Implementation.HorizontalViewScrollbarMode);
						break;
					case "HorizontalViewScrollbarOutline":
						SetCurrentValue(HorizontalViewScrollbarOutlineProperty, this.Implementation.HorizontalViewScrollbarOutline);
						break;
					case "HorizontalViewScrollbarPosition":
						SetCurrentValue(HorizontalViewScrollbarPositionProperty, this.Implementation.HorizontalViewScrollbarPosition);
						break;
					case "HorizontalViewScrollbarShouldAddAutoTrackInsets":
						SetCurrentValue(HorizontalViewScrollbarShouldAddAutoTrackInsetsProperty, this.Implementation.HorizontalViewScrollbarShouldAddAutoTrackInsets);
						break;
					case "HorizontalViewScrollbarStrokeThickness":
						SetCurrentValue(HorizontalViewScrollbarStrokeThicknessProperty, this.Implementation.HorizontalViewScrollbarStrokeThickness);
						break;
					case "HorizontalViewScrollbarTrackEndInset":
						SetCurrentValue(HorizontalViewScrollbarTrackEndInsetProperty, this.Implementation.HorizontalViewScrollbarTrackEndInset);
						break;
					case "HorizontalViewScrollbarTrackStartInset":
						SetCurrentValue(HorizontalViewScrollbarTrackStartInsetProperty, this.Implementation.HorizontalViewScrollbarTrackStartInset);
						break;
					// Only the short names, IncludedProperties and the Initial settings, lead to a
					// write. A name such as InitialSortDescriptions matches none of these cases
					// and is handled only by the notification switch.
					case "IncludedProperties":
						SetCurrentValue(IncludedPropertiesProperty, this.Implementation.IncludedProperties);
						break;
					case "InitialFilter":
						SetCurrentValue(InitialFilterProperty, this.Implementation.InitialFilter);
						break;
					case "InitialGroups":
						SetCurrentValue(InitialGroupsProperty, this.Implementation.InitialGroups);
						break;
					case "InitialHighlightFilter":
						SetCurrentValue(InitialHighlightFilterProperty, this.Implementation.InitialHighlightFilter);
						break;
					case "InitialSorts":
						SetCurrentValue(InitialSortsProperty, this.Implementation.InitialSorts);
						break;
					case "InitialSummaries":
						SetCurrentValue(InitialSummariesProperty, this.Implementation.InitialSummaries);
						break;
					case "InvalidateActions":
						SetCurrentValue(InvalidateActionsProperty, this.Implementation.InvalidateActions);
						break;
					// IsDetached's case uses the read-only key, just like its refresh-list entry.
					case "IsDetached":
						SetValue(IsDetachedPropertyKey, this.Implementation.IsDetached);
						break;
					case "IsHorizontalZoomEnabled":
						SetCurrentValue(IsHorizontalZoomEnabledProperty, this.Implementation.IsHorizontalZoomEnabled);
						break;
					case "IsSeriesHighlightingEnabled":
						SetCurrentValue(IsSeriesHighlightingEnabledProperty, this.Implementation.IsSeriesHighlightingEnabled);
						break;
					case "IsVerticalZoomEnabled":
						SetCurrentValue(IsVerticalZoomEnabledProperty, this.Implementation.IsVerticalZoomEnabled);
						break;
					// Only ItemsSource is copied here. ActualItemsSource has its own case at the
					// top, so after an ItemsSource change on Implementation the control's
					// ActualItemsSource updates only if Implementation also raises the
					// ActualItemsSource name.
					case "ItemsSource":
						SetCurrentValue(ItemsSourceProperty, this.Implementation.ItemsSource);
						break;
					case "Legend":
						SetCurrentValue(LegendProperty, this.Implementation.Legend);
						break;
					case "LegendHighlightingMode":
						SetCurrentValue(LegendHighlightingModeProperty, this.Implementation.LegendHighlightingMode);
						break;
					case "LegendItemBadgeMode":
						SetCurrentValue(LegendItemBadgeModeProperty, this.Implementation.LegendItemBadgeMode);
						break;
					case "LegendItemBadgeShape":
						SetCurrentValue(LegendItemBadgeShapeProperty, this.Implementation.LegendItemBadgeShape);
						break;
					// Each marker case copies exactly one marker setting from Implementation.
					case "MarkerAutomaticBehavior":
						SetCurrentValue(MarkerAutomaticBehaviorProperty, this.Implementation.MarkerAutomaticBehavior);
						break;
					case "MarkerBrushes":
						SetCurrentValue(MarkerBrushesProperty, this.Implementation.MarkerBrushes);
						break;
					case "MarkerFillMode":
						SetCurrentValue(MarkerFillModeProperty, this.Implementation.MarkerFillMode);
						break;
					case "MarkerFillOpacity":
						SetCurrentValue(MarkerFillOpacityProperty, this.Implementation.MarkerFillOpacity);
						break;
					case "MarkerMaxCount":
						SetCurrentValue(MarkerMaxCountProperty, this.Implementation.MarkerMaxCount);
						break;
					case "MarkerOutlineMode":
						SetCurrentValue(MarkerOutlineModeProperty, this.Implementation.MarkerOutlineMode);
						break;
					case "MarkerOutlines":
						SetCurrentValue(MarkerOutlinesProperty, this.Implementation.MarkerOutlines);
						break;
					case "MarkerThickness":
						SetCurrentValue(MarkerThicknessProperty, this.Implementation.MarkerThickness);
						break;
					case "MarkerTypes":
						SetCurrentValue(MarkerTypesProperty, this.Implementation.MarkerTypes);
						break;
					case "OutlineMode":
						SetCurrentValue(OutlineModeProperty, this.Implementation.OutlineMode);
						break;
					case "Outlines":
						SetCurrentValue(OutlinesProperty, this.Implementation.Outlines);
						break;
					case "PlotAreaMargin":
						SetCurrentValue(PlotAreaMarginProperty, this.Implementation.PlotAreaMargin);
						break;
					case "Resolution":
						SetCurrentValue(ResolutionProperty, this.Implementation.Resolution);
						break;
					case "SelectionBehavior":
						SetCurrentValue(SelectionBehaviorProperty, this.Implementation.SelectionBehavior);
						break;
					case "SelectionBrush":
						SetCurrentValue(SelectionBrushProperty, this.Implementation.SelectionBrush);
						break;
					case "SelectionMode":
						SetCurrentValue(SelectionModeProperty, this.Implementation.SelectionMode);
						break;
					case "SelectionTransitionDuration":
						SetCurrentValue(SelectionTransitionDurationProperty, this.Implementation.SelectionTransitionDuration);
						break;
					case "SeriesPlotAreaMarginHorizontalMode":
						SetCurrentValue(SeriesPlotAreaMarginHorizontalModeProperty, this.Implementation.SeriesPlotAreaMarginHorizontalMode);
						break;
					case "SeriesPlotAreaMarginVerticalMode":
						SetCurrentValue(SeriesPlotAreaMarginVerticalModeProperty, this.Implementation.SeriesPlotAreaMarginVerticalMode);
						break;
					case "ShouldAvoidAxisAnnotationCollisions":
						SetCurrentValue(ShouldAvoidAxisAnnotationCollisionsProperty, this.Implementation.ShouldAvoidAxisAnnotationCollisions);
						break;
					case "ShouldDisplayMockData":
						SetCurrentValue(ShouldDisplayMockDataProperty, this.Implementation.ShouldDisplayMockData);
						break;
					case "ShouldPanOnMaximumZoom":
						SetCurrentValue(ShouldPanOnMaximumZoomProperty, this.Implementation.ShouldPanOnMaximumZoom);
						break;
					case "ShouldUseSkeletonStyleForMockData":
						SetCurrentValue(ShouldUseSkeletonStyleForMockDataProperty, this.Implementation.ShouldUseSkeletonStyleForMockData);
						break;
					// Subtitle and title cases copy their font parts one at a time. A
					// SubtitleFontSize change leaves the subtitle's family, weight and style as
					// they were.
					case "Subtitle":
						SetCurrentValue(SubtitleProperty, this.Implementation.Subtitle);
						break;
					case "SubtitleAlignment":
						SetCurrentValue(SubtitleAlignmentProperty, this.Implementation.SubtitleAlignment);
						break;
					case "SubtitleFontFamily":
						SetCurrentValue(SubtitleFontFamilyProperty, this.Implementation.SubtitleFontFamily);
						break;
					case "SubtitleFontSize":
						SetCurrentValue(SubtitleFontSizeProperty, this.Implementation.SubtitleFontSize);
						break;
					case "SubtitleFontStretch":
						SetCurrentValue(SubtitleFontStretchProperty, this.Implementation.SubtitleFontStretch);
						break;
					case "SubtitleFontStyle":
						SetCurrentValue(SubtitleFontStyleProperty, this.Implementation.SubtitleFontStyle);
						break;
					case "SubtitleFontWeight":
						SetCurrentValue(SubtitleFontWeightProperty, this.Implementation.SubtitleFontWeight);
						break;
					case "SubtitleForeground":
						SetCurrentValue(SubtitleForegroundProperty, this.Implementation.SubtitleForeground);
						break;
					case "SubtitleMargin":
						SetCurrentValue(SubtitleMarginProperty, this.Implementation.SubtitleMargin);
						break;
					case "Thickness":
						SetCurrentValue(ThicknessProperty, this.Implementation.Thickness);
						break;
					case "Title":
						SetCurrentValue(TitleProperty, this.Implementation.Title);
						break;
					case "TitleAlignment":
						SetCurrentValue(TitleAlignmentProperty, this.Implementation.TitleAlignment);
						break;
					case "TitleFontFamily":
						SetCurrentValue(TitleFontFamilyProperty, this.Implementation.TitleFontFamily);
						break;
					case "TitleFontSize":
						SetCurrentValue(TitleFontSizeProperty, this.Implementation.TitleFontSize);
						break;
					case "TitleFontStretch":
						SetCurrentValue(TitleFontStretchProperty, this.Implementation.TitleFontStretch);
						break;
					case "TitleFontStyle":
						SetCurrentValue(TitleFontStyleProperty, this.Implementation.TitleFontStyle);
						break;
					case "TitleFontWeight":
						SetCurrentValue(TitleFontWeightProperty, this.Implementation.TitleFontWeight);
						break;
					case "TitleForeground":
						SetCurrentValue(TitleForegroundProperty, this.Implementation.TitleForeground);
						break;
					case "TitleMargin":
						SetCurrentValue(TitleMarginProperty, this.Implementation.TitleMargin);
						break;
					case "ToolTips":
						SetCurrentValue(ToolTipsProperty, this.Implementation.ToolTips);
						break;
					case "ToolTipStyle":
						SetCurrentValue(ToolTipStyleProperty, this.Implementation.ToolTipStyle);
						break;
					case "ToolTipType":
						SetCurrentValue(ToolTipTypeProperty, this.Implementation.ToolTipType);
						break;
					// Each transition case refreshes one duration or one easing function. The in,
					// out and general sets are never refreshed together by a single name.
					case "TransitionDuration":
						SetCurrentValue(TransitionDurationProperty, this.Implementation.TransitionDuration);
						break;
					case "TransitionEasingFunction":
						SetCurrentValue(TransitionEasingFunctionProperty, this.Implementation.TransitionEasingFunction);
						break;
					case "TransitionInDuration":
						SetCurrentValue(TransitionInDurationProperty, this.Implementation.TransitionInDuration);
						break;
					case "TransitionInEasingFunction":
						SetCurrentValue(TransitionInEasingFunctionProperty, this.Implementation.TransitionInEasingFunction);
						break;
					case "TransitionOutDuration":
						SetCurrentValue(TransitionOutDurationProperty, this.Implementation.TransitionOutDuration);
						break;
					case "TransitionOutEasingFunction":
						SetCurrentValue(TransitionOutEasingFunctionProperty, this.Implementation.TransitionOutEasingFunction);
						break;
					case "TrendLineBrushes":
						SetCurrentValue(TrendLineBrushesProperty, this.Implementation.TrendLineBrushes);
						break;
					case "TrendLinePeriod":
						SetCurrentValue(TrendLinePeriodProperty, this.Implementation.TrendLinePeriod);
						break;
					case "TrendLineThickness":
						SetCurrentValue(TrendLineThicknessProperty, this.Implementation.TrendLineThickness);
						break;
					case "TrendLineType":
						SetCurrentValue(TrendLineTypeProperty, this.Implementation.TrendLineType);
						break;
					case "UnknownValuePlotting":
						SetCurrentValue(UnknownValuePlottingProperty, this.Implementation.UnknownValuePlotting);
						break;
					case "UseValueForAutoCalloutLabels":
						SetCurrentValue(UseValueForAutoCalloutLabelsProperty, this.Implementation.UseValueForAutoCalloutLabels);
						break;
					case "ValueLines":
						SetCurrentValue(ValueLinesProperty, this.Implementation.ValueLines);
						break;
					case "ValueLinesBrushes":
						SetCurrentValue(ValueLinesBrushesProperty, this.Implementation.ValueLinesBrushes);
						break;
					case "ValueLinesThickness":
						SetCurrentValue(ValueLinesThicknessProperty, this.Implementation.ValueLinesThickness);
						break;
					// Vertical scrollbar cases mirror the horizontal ones, with
					// VerticalViewScrollbarWidth at the end in place of a height case.
					case "VerticalViewScrollbarCornerRadius":
						SetCurrentValue(VerticalViewScrollbarCornerRadiusProperty, this.Implementation.VerticalViewScrollbarCornerRadius);
						break;
					case "VerticalViewScrollbarFill":
						SetCurrentValue(VerticalViewScrollbarFillProperty, this.Implementation.VerticalViewScrollbarFill);
						break;
					case "VerticalViewScrollbarInset":
						SetCurrentValue(VerticalViewScrollbarInsetProperty, this.Implementation.VerticalViewScrollbarInset);
						break;
					case "VerticalViewScrollbarMaxOpacity":
						SetCurrentValue(VerticalViewScrollbarMaxOpacityProperty, this.Implementation.VerticalViewScrollbarMaxOpacity);
						break;
					case "VerticalViewScrollbarMode":
						SetCurrentValue(VerticalViewScrollbarModeProperty, this.Implementation.VerticalViewScrollbarMode);
						break;
					case "VerticalViewScrollbarOutline":
						SetCurrentValue(VerticalViewScrollbarOutlineProperty, this.Implementation.VerticalViewScrollbarOutline);
						break;
					case "VerticalViewScrollbarPosition":
						SetCurrentValue(VerticalViewScrollbarPositionProperty, this.Implementation.VerticalViewScrollbarPosition);
						break;
					case "VerticalViewScrollbarShouldAddAutoTrackInsets":
						SetCurrentValue(VerticalViewScrollbarShouldAddAutoTrackInsetsProperty, this.Implementation.VerticalViewScrollbarShouldAddAutoTrackInsets);
						break;
					case "VerticalViewScrollbarStrokeThickness":
						SetCurrentValue(VerticalViewScrollbarStrokeThicknessProperty, this.Implementation.VerticalViewScrollbarStrokeThickness);
						break;
					case "VerticalViewScrollbarTrackEndInset":
						SetCurrentValue(VerticalViewScrollbarTrackEndInsetProperty, this.Implementation.VerticalViewScrollbarTrackEndInset);
						break;
					case "VerticalViewScrollbarTrackStartInset":
						SetCurrentValue(VerticalViewScrollbarTrackStartInsetProperty, this.Implementation.VerticalViewScrollbarTrackStartInset);
						break;
					case "VerticalViewScrollbarWidth":
						SetCurrentValue(VerticalViewScrollbarWidthProperty, this.Implementation.VerticalViewScrollbarWidth);
						break;
					// Viewport is the last key-written case.
					case "Viewport":
						SetValue(ViewportPropertyKey, this.Implementation.Viewport);
						break;
					// The window rectangle and the four minimum sizes each refresh alone. A
					// WindowRect change does not re-read the minimums.
					case "WindowRect":
						SetCurrentValue(WindowRectProperty, this.Implementation.WindowRect);
						break;
					case "WindowRectMinHeight":
						SetCurrentValue(WindowRectMinHeightProperty, this.Implementation.WindowRectMinHeight);
						break;
					case "WindowRectMinWidth":
						SetCurrentValue(WindowRectMinWidthProperty, this.Implementation.WindowRectMinWidth);
						break;
					case "WindowSizeMinHeight":
						SetCurrentValue(WindowSizeMinHeightProperty, this.Implementation.WindowSizeMinHeight);
						break;
					case "WindowSizeMinWidth":
						SetCurrentValue(WindowSizeMinWidthProperty, this.Implementation.WindowSizeMinWidth);
						break;
				}
			}
			// Neither branch above returns, so both paths reach this second stage. The repeated
			// emptiness test separates the blanket notification from the per-name one.
			if (string.IsNullOrEmpty(propertyName))
			{
				// An empty name is the INotifyPropertyChanged signal that all properties changed,
				// so this single call covers every write of the refresh branch. A null input name
				// is passed on as the empty string, not as null.
				OnPropertyChanged("");
				// Returning here keeps a blanket refresh from also reaching the per-name switch.
				return;
			}
			// The notification switch decides which names listeners hear. Its list differs from
			// the copy switch in two ways. Style names are translated into their four facet names.
			// Several names that had no copy case, such as the description, expression and
			// series-item names, are still forwarded unchanged.
			switch (propertyName)
			{
				// Tracing "DataToolTipGroupTextStyle": the copy switch has already rewritten the
				// four group font properties, so here the four facet names are raised in family,
				// size, weight, style order. The style name itself is never raised, so a listener
				// watching it hears nothing.
				case "DataToolTipGroupTextStyle":
					OnPropertyChanged("DataToolTipGroupTextFontFamily");
					OnPropertyChanged("DataToolTipGroupTextFontSize");
					OnPropertyChanged("DataToolTipGroupTextFontWeight");
					OnPropertyChanged("DataToolTipGroupTextFontStyle");
					break;
				// Each of the remaining nine style cases raises the four names that match the
				// properties its copy case wrote. A new style group needs a case here as well as
				// in both copy lists, or listeners would miss its facet changes.
				case "DataToolTipHeaderTextStyle":
					OnPropertyChanged("DataToolTipHeaderTextFontFamily");
					OnPropertyChanged("DataToolTipHeaderTextFontSize");
					OnPropertyChanged("DataToolTipHeaderTextFontWeight");
					OnPropertyChanged("DataToolTipHeaderTextFontStyle");
					break;
				case "DataToolTipLabelTextStyle":
					OnPropertyChanged("DataToolTipLabelTextFontFamily");
					OnPropertyChanged("DataToolTipLabelTextFontSize");
					OnPropertyChanged("DataToolTipLabelTextFontWeight");
					OnPropertyChanged("DataToolTipLabelTextFontStyle");
					break;
				case "DataToolTipSummaryLabelTextStyle":
					OnPropertyChanged("DataToolTipSummaryLabelTextFontFamily");
					OnPropertyChanged("DataToolTipSummaryLabelTextFontSize");
					OnPropertyChanged("DataToolTipSummaryLabelTextFontWeight");
					OnPropertyChanged("DataToolTipSummaryLabelTextFontStyle");
					break;
				case "DataToolTipSummaryTitleTextStyle":
					OnPropertyChanged("DataToolTipSummaryTitleTextFontFamily");
					OnPropertyChanged("DataToolTipSummaryTitleTextFontSize");
					OnPropertyChanged("DataToolTipSummaryTitleTextFontWeight");
					OnPropertyChanged("DataToolTipSummaryTitleTextFontStyle");
					break;
				case "DataToolTipSummaryUnitsTextStyle":
					OnPropertyChanged("DataToolTipSummaryUnitsTextFontFamily");
					OnPropertyChanged("DataToolTipSummaryUnitsTextFontSize");
					OnPropertyChanged("DataToolTipSummaryUnitsTextFontWeight");
					OnPropertyChanged("DataToolTipSummaryUnitsTextFontStyle");
					break;
				case "DataToolTipSummaryValueTextStyle":
					OnPropertyChanged("DataToolTipSummaryValueTextFontFamily");
					OnPropertyChanged("DataToolTipSummaryValueTextFontSize");
					OnPropertyChanged("DataToolTipSummaryValueTextFontWeight");
					OnPropertyChanged("DataToolTipSummaryValueTextFontStyle");
					break;
				case "DataToolTipTitleTextStyle":
					OnPropertyChanged("DataToolTipTitleTextFontFamily");
					OnPropertyChanged("DataToolTipTitleTextFontSize");
					OnPropertyChanged("DataToolTipTitleTextFontWeight");
					OnPropertyChanged("DataToolTipTitleTextFontStyle");
					break;
				case "DataToolTipUnitsTextStyle":
					OnPropertyChanged("DataToolTipUnitsTextFontFamily");
					OnPropertyChanged("DataToolTipUnitsTextFontSize");
					OnPropertyChanged("DataToolTipUnitsTextFontWeight");
					OnPropertyChanged("DataToolTipUnitsTextFontStyle");
					break;
				case "DataToolTipValueTextStyle":
					OnPropertyChanged("DataToolTipValueTextFontFamily");
					OnPropertyChanged("DataToolTipValueTextFontSize");
					OnPropertyChanged("DataToolTipValueTextFontWeight");
					OnPropertyChanged("DataToolTipValueTextFontStyle");
					break;
				// All plain names share one forwarding statement, and the name is raised exactly
				// as received. For example, when "Title" arrives, TitleProperty has already been
				// updated by the copy switch, and listeners now hear "Title". A name missing from
				// this list raises nothing, even if a copy case ran for it.
				case "ActualBrushes":
				case "ActualHighlightedItemsSource":
				case "ActualItemsSource":
				case "ActualOutlines":
				case "AlignsGridLinesToPixels":
				case "AnimateSeriesWhenAxisRangeChanges":
				case "AreaFillOpacity":
				case "AutoCalloutsVisible":
				case "Brushes":
				case "CalloutCollisionMode":
				case "CalloutsAllowedPositions":
				case "CalloutsAutoLabelPrecision":
				case "CalloutsBackground":
				case "CalloutsContentMemberPath":
				case "CalloutsItemsSource":
				case "CalloutsLabelMemberPath":
				case "CalloutsStrokeThickness":
				case "CalloutStyleUpdatingEventEnabled":
				case "CalloutsUseAutoContrastingLabelColors":
				case "CalloutsUseItemColorForFill":
				case "CalloutsUseItemColorForOutline":
				case "CalloutsVisible":
				case "CalloutsXMemberPath":
				case "CalloutsYMemberPath":
				case "CommandCompleted":
				case "ComputedPlotAreaMarginMode":
				case "CrosshairsAnnotationEnabled":
				case "CrosshairsAnnotationXAxisBackground":
				case "CrosshairsAnnotationXAxisPrecision":
				case "CrosshairsAnnotationXAxisTextColor":
				case "CrosshairsAnnotationYAxisBackground":
				case "CrosshairsAnnotationYAxisPrecision":
				case "CrosshairsAnnotationYAxisTextColor":
				case "CrosshairsDisplayMode":
				case "CrosshairsLineHorizontalStroke":
				case "CrosshairsLineThickness":
				case "CrosshairsLineVerticalStroke":
				case "CrosshairsSnapToData":
				case "DataToolTipBadgeMargin":
				case "DataToolTipBadgeShape":
				case "DataToolTipDefaultPositionOffsetX":
				case "DataToolTipDefaultPositionOffsetY":
				case "DataToolTipExcludedColumns":
				case "DataToolTipExcludedSeries":
				case "DataToolTipGroupedPositionModeX":
				case "DataToolTipGroupedPositionModeY":
				case "DataToolTipGroupingMode":
				case "DataToolTipGroupRowMargin":
				case "DataToolTipGroupRowVisible":
				case "DataToolTipGroupTextColor":
				case "DataToolTipGroupTextMargin":
				case "DataToolTipHeaderFormatCulture":
				case "DataToolTipHeaderFormatDate":
				case "DataToolTipHeaderFormatSpecifiers":
				case "DataToolTipHeaderFormatString":
				case "DataToolTipHeaderFormatTime":
				case "DataToolTipHeaderRowMargin":
				case "DataToolTipHeaderRowVisible":
				case "DataToolTipHeaderText":
				case "DataToolTipHeaderTextColor":
				case "DataToolTipHeaderTextMargin":
				case "DataToolTipIncludedColumns":
				case "DataToolTipIncludedSeries":
				case "DataToolTipLabelDisplayMode":
				case "DataToolTipLabelTextColor":
				case "DataToolTipLabelTextMargin":
				case "DataToolTipPositionOffsetX":
				case "DataToolTipPositionOffsetY":
				case "DataToolTipShouldUpdateWhenSeriesDataChanges":
				case "DataToolTipSummaryLabelText":
				case "DataToolTipSummaryLabelTextColor":
				case "DataToolTipSummaryRowMargin":
				case "DataToolTipSummaryTitleText":
				case "DataToolTipSummaryTitleTextColor":
				case "DataToolTipSummaryTitleTextMargin":
				case "DataToolTipSummaryType":
				case "DataToolTipSummaryUnitsText":
				case "DataToolTipSummaryUnitsTextColor":
				case "DataToolTipSummaryValueTextColor":
				case "DataToolTipTitleTextColor":
				case "DataToolTipTitleTextMargin":
				case "DataToolTipUnitsDisplayMode":
				case "DataToolTipUnitsText":
				case "DataToolTipUnitsTextColor":
				case "DataToolTipUnitsTextMargin":
				case "DataToolTipValueFormatAbbreviation":
				case "DataToolTipValueFormatCulture":
				case "DataToolTipValueFormatMaxFractions":
				case "DataToolTipValueFormatMinFractions":
				case "DataToolTipValueFormatMode":
				case "DataToolTipValueFormatSpecifiers":
				case "DataToolTipValueFormatString":
				case "DataToolTipValueFormatUseGrouping":
				case "DataToolTipValueRowMargin":
				case "DataToolTipValueRowVisible":
				case "DataToolTipValueTextColor":
				case "DataToolTipValueTextMargin":
				case "DataToolTipValueTextUseSeriesColors":
				case "DataToolTipValueTextWhenMissingData":
				case "DomainType":
				case "ExcludedProperties":
				// FilterExpressions has no copy case. For this name, and for the other
				// description, expression and series-item names in this list, listeners are
				// notified but this method writes no dependency property.
				case "FilterExpressions":
				case "FinalValueAnnotationsBackground":
				case "FinalValueAnnotationsPrecision":
				case "FinalValueAnnotationsTextColor":
				case "FinalValueAnnotationsVisible":
				case "FocusBrush":
				// FocusedSeriesItems is forwarded only. No focus-related copy runs for it, unlike
				// FocusBrush and FocusMode nearby.
				case "FocusedSeriesItems":
				case "FocusMode":
				case "FocusTransitionDuration":
				case "GroupDescriptions":
				case "GroupSortDescriptions":
				case "GroupSorts":
				case "HighlightedItemsSource":
				case "HighlightedLegendItemVisibility":
				case "HighlightedValuesDisplayMode":
				case "HighlightFilterExpressions":
				case "HighlightingBehavior":
				case "HighlightingMode":
				case "HighlightingTransitionDuration":
				case "HorizontalViewScrollbarCornerRadius":
				case "HorizontalViewScrollbarFill":
				case "HorizontalViewScrollbarHeight":
				case "HorizontalViewScrollbarInset":
				case "HorizontalViewScrollbarMaxOpacity":
				case "HorizontalViewScrollbarMode":
				case "HorizontalViewScrollbarOutline":
				case "HorizontalViewScrollbarPosition":
				case "HorizontalViewScrollbarShouldAddAutoTrackInsets":
				case "HorizontalViewScrollbarStrokeThickness":
				case "HorizontalViewScrollbarTrackEndInset":
				case "HorizontalViewScrollbarTrackStartInset":
				case "IncludedProperties":
				case "InitialFilter":
				// The Initial Expressions and Descriptions names sit next to their short forms.
				// Only the short forms were copied above, but all of them are announced.
				case "InitialFilterExpressions":
				case "InitialGroupDescriptions":
				case "InitialGroups":
				case "InitialGroupSortDescriptions":
				case "InitialHighlightFilter":
				case "InitialHighlightFilterExpressions":
				case "InitialSortDescriptions":
				case "InitialSorts":
				case "InitialSummaries":
				case "InitialSummaryDescriptions":
				case "InvalidateActions":
				case "IsDetached":
				case "IsHorizontalZoomEnabled":
				case "IsSeriesHighlightingEnabled":
				case "IsVerticalZoomEnabled":
				case "ItemsSource":
				case "Legend":
				case "LegendHighlightingMode":
				case "LegendItemBadgeMode":
				case "LegendItemBadgeShape":
				case "MarkerAutomaticBehavior":
				case "MarkerBrushes":
				case "MarkerFillMode":
				case "MarkerFillOpacity":
				case "MarkerMaxCount":
				case "MarkerOutlineMode":
				case "MarkerOutlines":
				case "MarkerThickness":
				case "MarkerTypes":
				case "OutlineMode":
				case "Outlines":
				case "PlotAreaMargin":
				case "Resolution":
				// SelectedSeriesItems is another forward-only name. A listener hears it even
				// though no selection property was refreshed for it here.
				case "SelectedSeriesItems":
				case "SelectionBehavior":
				case "SelectionBrush":
				case "SelectionMode":
				case "SelectionTransitionDuration":
				case "SeriesPlotAreaMarginHorizontalMode":
				case "SeriesPlotAreaMarginVerticalMode":
				case "ShouldAvoidAxisAnnotationCollisions":
				case "ShouldDisplayMockData":
				case "ShouldPanOnMaximumZoom":
				case "ShouldUseSkeletonStyleForMockData":
				// SortDescriptions and SummaryDescriptions, like GroupDescriptions and the filter
				// expressions, are announced without any matching copy in this method.
				case "SortDescriptions":
				case "Subtitle":
				case "SubtitleAlignment":
				case "SubtitleFontFamily":
				case "SubtitleFontSize":
				case "SubtitleFontStretch":
				case "SubtitleFontStyle":
				case "SubtitleFontWeight":
				case "SubtitleForeground":
				case "SubtitleMargin":
				case "SummaryDescriptions":
				case "Thickness":
				case "Title":
				case "TitleAlignment":
				case "TitleFontFamily":
				case "TitleFontSize":
				case "TitleFontStretch":
				case "TitleFontStyle":
				case "TitleFontWeight":
				case "TitleForeground":
				case "TitleMargin":
				case "ToolTips":
				case "ToolTipStyle":
				case "ToolTipType":
				case "TransitionDuration":
				case "TransitionEasingFunction":
				case "TransitionInDuration":
				case "TransitionInEasingFunction":
				case "TransitionOutDuration":
				case "TransitionOutEasingFunction":
				case "TrendLineBrushes":
				case "TrendLinePeriod":
				case "TrendLineThickness":
				case "TrendLineType":
				case "UnknownValuePlotting":
				case "UseValueForAutoCalloutLabels":
				case "ValueLines":
				case "ValueLinesBrushes":
				case "ValueLinesThickness":
				case "VerticalViewScrollbarCornerRadius":
				case "VerticalViewScrollbarFill":
				case "VerticalViewScrollbarInset":
				case "VerticalViewScrollbarMaxOpacity":
				case "VerticalViewScrollbarMode":
				case "VerticalViewScrollbarOutline":
				case "VerticalViewScrollbarPosition":
				case "VerticalViewScrollbarShouldAddAutoTrackInsets":
				case "VerticalViewScrollbarStrokeThickness":
				case "VerticalViewScrollbarTrackEndInset":
				case "VerticalViewScrollbarTrackStartInset":
				case "VerticalViewScrollbarWidth":
				case "Viewport":
				case "WindowRect":
				case "WindowRectMinHeight":
				case "WindowRectMinWidth":
				case "WindowSizeMinHeight":
				case "WindowSizeMinWidth":
					// Forwarding happens after the copy. A handler that reads the control's
					// property when this notification arrives gets the value just copied from
					// Implementation, not the previous one.
					OnPropertyChanged(propertyName);
					break;
			}
		}
	}

}
