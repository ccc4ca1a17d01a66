/*
 * Reacts to property changes on a data tooltip layer once the base layer has handled them. A
 * switch sends each property name down one of four paths: re-render the series, compute a resolved
 * "actual" grouping or position setting, tell the tooltip view that the series viewer changed, or
 * record the new value in a name-keyed overlay store and then re-render. The overlay store has two
 * parts: a dictionary holding the latest value for each property name, and a list recording the
 * order in which names were first changed.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Controls.Charts
{
    public partial class DataToolTipLayer : AnnotationLayer
    {
        /// <summary>
        /// Runs for every property change on the layer. Names that are not listed in the switch get
        /// only the base handling.
        /// </summary>
        protected override void PropertyUpdatedOverride(object sender,
            string propertyName,
            object oldValue,
            object newValue)
        {
            // The base override runs first, so the base layer's handling of the change is done
            // before this layer re-renders or resolves anything.
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            #region Non-dataLegendOverlays properties

            switch (propertyName)
            {
                // Axis, interpolation and the two tooltip styles all lead straight to a re-render
                // with the same argument.
                case TargetAxisPropertyName:
                    RenderSeries(true);
                    break;
                case UseInterpolationPropertyName:
                    RenderSeries(true);
                    break;

                case ToolTipStylePropertyName:                   
                    RenderSeries(true);
                    break;

                case PointerToolTipStylePropertyName:
                    RenderSeries(true);
                    break;

                // Setting GroupingMode only assigns the resolved ActualGroupingMode. The re-render
                // for grouping lives in the ActualGroupingMode case below, not in this one.
                case GroupingModePropertyName:
                    ActualGroupingMode = ResolveGroupingMode();
                    break;

                // Runs when the resolved grouping mode itself is reported as changed, and
                // re-renders the series.
                case ActualGroupingModePropertyName:
                    RenderSeries(true);
                    break;

                // Each axis's position mode is resolved on its own, so changing X leaves the
                // resolved Y value alone. No case in this switch handles
                // ActualGroupedPositionModeX or ActualGroupedPositionModeY, so this method never
                // re-renders for them.
                case GroupedPositionModeXPropertyName:                    
                    ActualGroupedPositionModeX = ResolveGroupedPositionModeX();
                    break;

                case GroupedPositionModeYPropertyName:
                    ActualGroupedPositionModeY = ResolveGroupedPositionModeY();
                    break;
                // The view gets no argument here, so it has to read the new series viewer itself.
                case SeriesViewerPropertyName:
                    this.DataTooltipView.OnSeriesViewerChanged();
                    break;

                #endregion // Non-dataLegendOverlays properties

                #region dataLegendOverlays properties
                    
                // All of these cases share one path: the row, header, summary, badge, units, title
                // and label settings, plus the series and column filters. Each is recorded as an
                // overlay through OnDataLegendPropertyChanged, keyed by its property name.
                case ShouldUpdateWhenSeriesDataChangesPropertyName:
                case IncludedSeriesPropertyName:
                case ExcludedSeriesPropertyName:
                case IncludedColumnsPropertyName:
                case ExcludedColumnsPropertyName:
                case ValueFormatAbbreviationPropertyName:
                case ValueFormatMaxFractionsPropertyName:
                case ValueFormatMinFractionsPropertyName:
                case ValueFormatModePropertyName:
                case ValueFormatCulturePropertyName:
                case ValueFormatUseGroupingPropertyName:
                case ValueFormatStringPropertyName:
                case ValueFormatSpecifiersPropertyName:
                case ValueRowMarginPropertyName:
                case ValueRowVisiblePropertyName:
                case ValueTextWhenMissingDataPropertyName:
                case ValueTextUseSeriesColorsPropertyName:
                case ValueTextMarginPropertyName:
                case ValueTextColorPropertyName:
                case ValueTextFontFamilyPropertyName:
                case ValueTextFontSizePropertyName:
                case ValueTextFontStretchPropertyName:
                case ValueTextFontStylePropertyName:
                case ValueTextFontWeightPropertyName:
                case HeaderFormatStringPropertyName:
                case HeaderFormatSpecifiersPropertyName:
                case HeaderFormatCulturePropertyName:
                case HeaderFormatDatePropertyName:
                case HeaderFormatTimePropertyName:
                case HeaderTextPropertyName:
                case HeaderTextColorPropertyName:
                case HeaderTextMarginPropertyName:
                case HeaderRowMarginPropertyName:
                case HeaderRowVisiblePropertyName:
                case HeaderTextFontFamilyPropertyName:
                case HeaderTextFontSizePropertyName:
                case HeaderTextFontStretchPropertyName:
                case HeaderTextFontStylePropertyName:
                case HeaderTextFontWeightPropertyName:
                case SummaryTitleTextColorPropertyName:
                case SummaryTitleTextFontFamilyPropertyName:
                case SummaryTitleTextFontSizePropertyName:
                case SummaryTitleTextFontStretchPropertyName:
                case SummaryTitleTextFontStylePropertyName:
                case SummaryTitleTextFontWeightPropertyName:
                case SummaryTypePropertyName:
                case SummaryTitleTextPropertyName:
                case SummaryTitleTextMarginPropertyName:
                case SummaryRowMarginPropertyName:
                case SummaryValueTextColorPropertyName:
                case SummaryValueTextFontFamilyPropertyName:
                case SummaryValueTextFontSizePropertyName:
                case SummaryValueTextFontStretchPropertyName:
                case SummaryValueTextFontStylePropertyName:
                case SummaryValueTextFontWeightPropertyName:
                case SummaryLabelTextPropertyName:
                case SummaryLabelTextColorPropertyName:
                case SummaryLabelTextFontFamilyPropertyName:
                case SummaryLabelTextFontSizePropertyName:
                case SummaryLabelTextFontStretchPropertyName:
                case SummaryLabelTextFontStylePropertyName:
                case SummaryLabelTextFontWeightPropertyName:
                case SummaryUnitsTextPropertyName:
                case SummaryUnitsTextColorPropertyName:
                case SummaryUnitsTextFontFamilyPropertyName:
                case SummaryUnitsTextFontSizePropertyName:
                case SummaryUnitsTextFontStretchPropertyName:
                case SummaryUnitsTextFontStylePropertyName:
                case SummaryUnitsTextFontWeightPropertyName:
                case BadgeMarginPropertyName:
                case BadgeShapePropertyName:                
                case UnitsDisplayModePropertyName:
                case UnitsTextPropertyName:
                case UnitsTextColorPropertyName:
                case UnitsTextMarginPropertyName:
                case UnitsTextFontFamilyPropertyName:
                case UnitsTextFontSizePropertyName:
                case UnitsTextFontStretchPropertyName:
                case UnitsTextFontStylePropertyName:
                case UnitsTextFontWeightPropertyName:
                case TitleTextMarginPropertyName:
                case TitleTextColorPropertyName:
                case TitleTextFontFamilyPropertyName:
                case TitleTextFontSizePropertyName:
                case TitleTextFontStretchPropertyName:
                case TitleTextFontStylePropertyName:
                case TitleTextFontWeightPropertyName:
                case LabelDisplayModePropertyName:
                case LabelTextColorPropertyName:
                case LabelTextMarginPropertyName:
                case LabelTextFontFamilyPropertyName:
                case LabelTextFontSizePropertyName:
                case LabelTextFontStretchPropertyName:
                case LabelTextFontStylePropertyName:
                case LabelTextFontWeightPropertyName:
                    OnDataLegendPropertyChanged(propertyName, oldValue, newValue);
                    break;
                #endregion // dataLegendOverlays properties

                // Any other property gets no extra handling here beyond the base call above.
                default: break;
            }
        }

        /// <summary>
        /// Stores the newest value of one overlay property and re-renders. The dictionary always
        /// holds the latest value, and the list holds each name once, in the order it was first
        /// changed.
        /// </summary>
        private void OnDataLegendPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            // The list gains a name only when the dictionary lacks that key, which keeps names in
            // the list from repeating. For example, setting ValueTextColor and then
            // HeaderTextColor and then ValueTextColor again leaves the list as [ValueTextColor,
            // HeaderTextColor], while the dictionary keeps the second ValueTextColor value.
            if (!this._dataLegendOverlays.ContainsKey(propertyName))
            {
                this._dataLegendOverlaysList.Add(propertyName);
                this._dataLegendOverlays.Add(propertyName, newValue);
            }
            else            
                this._dataLegendOverlays[propertyName] = newValue;
            
            // The series re-render on every call, whether or not the stored value is new.
            RenderSeries(true);
        }

    }
}
