/*
 * Supplies the data legend with per-series details: a title, a series group, a value context at a
 * world position, and the category-axis label under the cursor. World coordinates that are NaN or
 * negative are replaced by edge defaults chosen from the series orientation and category axis
 * inversion, and the axis-label lookup uses those resolved coordinates before branching on the
 * axis kind. Sorting axes produce a DateTime from unscaled tick values, ordinal axes produce a
 * date from a fractional item index, and other category axes produce the value label of a clamped
 * item index. Marker templates are also mapped back to shape names by identity.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Portable.Components;
using Infragistics.Portable.Components.Data;
using Infragistics.Portable;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Charts
{
    [Widget]
    [WidgetModule("ChartCore")]
    [WidgetModule("PieChart")]
    [WidgetIgnoreDepends("XamDataChart")]
    [WidgetIgnoreDepends("SplineFragmentBase")]
    [WidgetIgnoreDepends("FragmentBase")]
    [WidgetIgnoreDepends("CategoryAxisBase")]
    [XamWrapper]
    [WidgetDependencyProperty]
    [TSEmitModuleDefinitions]
    [WfWidgetDescription(true)]
    [TSSuppressImportModule("igniteui-core/FastItemIntColumn", "FastItemIntColumn")]
    [TSSuppressImportModule("igniteui-core/FastItemDateTimeColumn", "FastItemDateTimeColumn")]
    [TSSuppressImportModule("igniteui-core/FastItemObjectColumn", "FastItemObjectColumn")]
    [TSIncludeBaseProperty("Opacity")]
    [TSIncludeBaseProperty("Visibility")]
    [HybridJavaWidget]
    abstract partial class Series : Control, IWidgetInternalObject, INotifyPropertyChanged, IProvidesViewport, ILegendSeries, ILegendSeriesInternal, ILegendOwner, ILegendTemplateProvider, IDataLegendSeries
    {
        /// <summary>
        /// Compares the template by reference against the owning viewer's built-in marker
        /// templates, so the passed series must have a non-null SeriesViewer; the first match wins,
        /// any other non-null template reports "Custom" and a null template reports "None".
        /// </summary>
        internal string GetActualMarkerShapeFor(Series series, DataTemplate markerTemplate)
        {
            if (markerTemplate == series.SeriesViewer.CircleMarkerTemplate)
            {
                return "Circle";
            }
            if (markerTemplate == series.SeriesViewer.DiamondMarkerTemplate)
            {
                return "Diamond";
            }
            if (markerTemplate == series.SeriesViewer.HexagonMarkerTemplate)
            {
                return "Hexagon";
            }
            if (markerTemplate == series.SeriesViewer.HexagramMarkerTemplate)
            {
                return "Hexagram";
            }
            if (markerTemplate == series.SeriesViewer.PentagonMarkerTemplate)
            {
                return "Pentagon";
            }
            if (markerTemplate == series.SeriesViewer.PentagramMarkerTemplate)
            {
                return "Pentagram";
            }
            if (markerTemplate == series.SeriesViewer.PyramidMarkerTemplate)
            {
                return "Pyramid";
            }
            if (markerTemplate == series.SeriesViewer.SquareMarkerTemplate)
            {
                return "Square";
            }
            if (markerTemplate == series.SeriesViewer.TetragramMarkerTemplate)
            {
                return "Tetragram";
            }
            if (markerTemplate == series.SeriesViewer.TriangleMarkerTemplate)
            {
                return "Triangle";
            }
            if (markerTemplate != null)
            {
                return "Custom";
            }
            return "None";
        }

        #region IDataLegendSeries Implementation

        [SuppressWidgetMember]
        public string GetDataLegendSeriesTitle()
        {
            // Title is an arbitrary object, so its ToString text is used; a null title yields null
            // rather than an empty string.
            return this.Title != null ? this.Title.ToString() : null;
        }

        internal double GetItemValueAsDouble(object item, string memberPathName)
        { 
            // Reads the raw member value through GetItemValue and lets
            // FastItemColumn.CoerceToDouble turn it into a double, so the caller gets a numeric
            // value whatever type the item member holds.
            return FastItemColumn.CoerceToDouble(this.GetItemValue(item, memberPathName));
        }

        [SuppressWidgetMember]
        public virtual double GetDataLegendResolvedWorldPositionX([SwiftMutableParameter()] double worldPositionX)
        {
            // NaN or a negative value means no usable position; any value of 0 or more is returned
            // unchanged. Vertical series default to the right edge (1.0), while horizontal series
            // default to 0.0 when the category axis is inverted and 1.0 otherwise or when no
            // category axis exists. Example: -1 on a horizontal series with a non-inverted axis
            // resolves to 1.0.
            if (double.IsNaN(worldPositionX) || worldPositionX < 0)
            {

                if (this.IsVertical)
                {
                    worldPositionX = 1.0;
                }
                else
                {
                    CategoryAxisBase categoryAxis_ = this.GetCategoryAxisIfPresent();

                    if( null != categoryAxis_)
                    {
                        if(categoryAxis_.IsInverted )
                        {
                            worldPositionX = 0.0;
                        }
                        else
                        {
                            worldPositionX = 1.0;
                        }
                    }
                    else
                    {
                        worldPositionX = 1.0;
                    }
                }
            }

            return worldPositionX;
        }

        [SuppressWidgetMember]
        public virtual double GetDataLegendResolvedWorldPositionY([SwiftMutableParameter()] double worldPositionY)
        {
            // Mirror of the X resolution on the other axis: only a vertical series with an
            // inverted category axis defaults to 1.0; every other unresolved case, including a
            // missing axis, becomes 0.0. Example: NaN on a vertical series whose axis is not
            // inverted resolves to 0.0.
            if (double.IsNaN(worldPositionY) || worldPositionY < 0)
            {
                if (this.IsVertical)
                {
                    CategoryAxisBase categoryAxis_ = this.GetCategoryAxisIfPresent();
                    if (null != categoryAxis_)
                    {
                        if (categoryAxis_.IsInverted)
                        {
                            worldPositionY = 1.0;
                        }
                        else
                        {
                            worldPositionY = 0.0;
                        }
                    }
                    else
                    {
                        worldPositionY = 0.0;
                    }
                }
                else
                {
                    worldPositionY = 0.0;
                }
            }

            return worldPositionY;
        }

        [SuppressWidgetMember]
        public virtual object GetDataLegendSeriesContextAt(double worldPositionX, double worldPositionY)
        {
            // The default context holds one Primary entry labelled "Value" with an empty symbol;
            // because the method is virtual, derived series can return richer details for their
            // own members.
            DataLegendSeriesValueInfo info_ = new DataLegendSeriesValueInfo();
            // Both boolean flags of GetSeriesValue are passed as false, and the world position is
            // forwarded exactly as received without the edge resolution used for axis labels.
            info_.Value = this.GetSeriesValue(new Point(worldPositionX, worldPositionY),false, false);
            info_.ValueType = DataLegendSeriesValueType.Primary;
            info_.MemberLabel = "Value";
            info_.MemberPath = "Value";
            info_.MemberSymbol = "";

            return new DataLegendSeriesContext()
            {
                 InternalSeriesDetails = new List<DataLegendSeriesValueInfo>(){ info_ },
                 SeriesGroup = this.GetDataLegendSeriesGroup()
            };
        }

        [SuppressWidgetMember]
        internal DataLegendSeriesGroup GetDataLegendSeriesGroup()
        {
            // Conditions are tested in a fixed order and the first true flag decides, so a series
            // that is both geographic and scatter reports GeographicSeries, and fragment series
            // share the stacked group.
            if (this.IsGeographic)
            {
                return DataLegendSeriesGroup.GeographicSeries;
            }
            else if (this.IsRange)
            {
                return DataLegendSeriesGroup.RangeSeries;
            }
            else if (this.IsShape)
            {
                return DataLegendSeriesGroup.ShapeSeries;
            }
            else if (this.IsScatter)            
            {
                return DataLegendSeriesGroup.ScatterSeries;
            }
            else if (this.IsPolar)
            {
                return DataLegendSeriesGroup.PolarSeries;
            }
            else if (this.IsRadial)
            {
                return DataLegendSeriesGroup.RadialSeries;
            }
            else if (this.IsStacked || this.IsFragment)
            {
                return DataLegendSeriesGroup.CategoryStackedSeries;
            }
            else if (this.IsFinancialWaterfall)
            {
                return DataLegendSeriesGroup.CategoryBasicSeries;
            }
            else if (this.IsFinancial)
            {
                if (this.IsFinancialSeries)
                {
                    return DataLegendSeriesGroup.CategoryFinancialSeries;
                }
                else
                {
                    return DataLegendSeriesGroup.CategoryFinancialCombinationSeries;
                }
            }
            else
            {
                return DataLegendSeriesGroup.CategoryBasicSeries;
            }
        }

        [SuppressWidgetMember]
        public object GetDataLegendAxisLabelFromCursorPosition(double targetCursorPositionX, double targetCursorPositionY)
        {
            // Only category, financial or radial series with a category axis produce a label;
            // every other series, or a missing axis, yields null.
            if (this.IsCategory || this.IsFinancial || this.IsRadial)
            {
                CategoryAxisBase categoryAxis_ = this.GetCategoryAxisIfPresent();

                if (null != categoryAxis_)
                {
                    // if the category axis is not valid then we are not ready for data legend
                    if( !categoryAxis_.IsValid())
                    {
                        return null;
                    }

                    double resolvedWorldPositionX_ = GetDataLegendResolvedWorldPositionX(targetCursorPositionX);
                    double resolvedWorldPositionY_ = GetDataLegendResolvedWorldPositionY(targetCursorPositionY);

                    Point point_ = new Point(resolvedWorldPositionX_, resolvedWorldPositionY_);

                    // Sorting axes: a negative sorted item index means no item at the position,
                    // otherwise the axis's unscaled value at that index is treated as DateTime
                    // ticks.
                    if (categoryAxis_.IsSorting)
                    {                        
                        int itemIndex_ = this.GetItemIndexSorted( point_);

                        if (itemIndex_ < 0)
                        {
                            return null;
                        }

                        double itemValue_ = ((ISortingAxis)categoryAxis_).GetUnscaledValueAt(itemIndex_);                       
                        return this.GetDateTime(itemValue_);
                    }

                    // Ordinal axes use the fractional exact index, raising negatives to 0 so
                    // positions before the first item still report the first date.
                    if (categoryAxis_.IsOrdinal)
                    {
                        double exactItemIndex_ = this.GetExactItemIndex( point_);

                        if (exactItemIndex_ < 0)
                        {
                            exactItemIndex_ = 0;
                        }

                        return ((IOrdinalAxis)categoryAxis_).GetDateTime(exactItemIndex_);
                    }

                    // Plain category axes: a negative index gives null, an empty or missing items
                    // source gives null, and an index past the end is pulled back to the last
                    // item; for example Count 5 and index 7 produce the label of item 4.
                    int itemIndex2_ = this.GetItemIndex( point_);

                    if (itemIndex2_ < 0)
                    {
                        return null;
                    }

                    IFastItemsSource ffis_ = categoryAxis_.FastItemsSource;
                    if (ffis_ == null || ffis_.Count == 0)
                    {
                        return null;
                    }

                    if (itemIndex2_ >= ffis_.Count)
                    {
                        itemIndex2_ = ffis_.Count - 1;
                    }

                    return categoryAxis_.GetValueLabel(itemIndex2_);
                }
            }

            return null;
        }

        private void Log(string message_)
        {
        }

        /// <summary>
        /// Ticks above DateTime.MaxValue.Ticks are clamped so the long conversion cannot exceed the
        /// largest representable date; fractional ticks are truncated by the cast.
        /// </summary>
        private DateTime GetDateTime(double ticks_)
        {
            double ticks2_;
            ticks2_ = Math.Min(DateTime.MaxValue.Ticks, ticks_);

            return new DateTime((long)ticks2_);
        }

        #endregion
    }
}
