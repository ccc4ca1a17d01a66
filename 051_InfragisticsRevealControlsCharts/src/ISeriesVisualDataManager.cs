/*
 * Builds and fills records that describe what a series has drawn, passing them around as plain
 * object values. ExportVisualData, ExportStackedVisualData, CreateFragmentVisualData,
 * GetMarkerVisualData and ExportPointerTooltipData return new records. Every void method except
 * CopyVisualData writes shapes, markers, pixels, tooltips, callouts, layers or sub-series into a
 * record passed in as svd.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;
using System.Windows.Controls;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;
using System.Windows.Shapes;

namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Provides access to methods used by charts (<see cref="CategoryChartSeriesView"/>, <see cref="FragmentSeries"/> and <see cref="LayerFragmentSeries"/>).
    /// </summary>
    internal interface ISeriesVisualDataManager
    {
        object ExportVisualData(Series series, Rect viewport);

        void ExportMarkerVisualData(MarkerSeries series, object svd);

        object GetMarkerVisualData(Series series, Marker m, DataTemplate markerTemplate);

        void CopyVisualData(object target, object source);

        void ExportTrendlineData(Series series, object svd, Polyline trendPolyline);

        object ExportStackedVisualData(Series series, Rect viewport);

        /// <summary>
        /// The fragment record is created from two names. AddSubSeriesVisualData and
        /// AddSubSeriesLayerVisualData then attach fragment records to a parent record.
        /// </summary>
        object CreateFragmentVisualData(Series series, Rect viewport, string name1, string name2);
        void AddSubSeriesVisualData(object svd, object fragmentVisualData);
        void AddSubSeriesLayerVisualData(object svd, object fragmentVisualData);
        /// <summary>
        /// Rectangle, path, polyline and polygon exports share one argument shape: the record, the
        /// shape, a name and a tags array.
        /// </summary>
        void ExportRectangleData(object svd, Rectangle rectangle, string name, string[] tags);
        void ExportMarkerVisualDataFromMarker(Series series, object svd, ContentControl m);
        void ExportPathData(object svd, Path path, string name, string[] tags);
        void ExportPolylineData(object svd, Polyline polyline, string name, string[] tags);
        void ExportPolygonData(object svd, Polygon polygon, string name, string[] tags);
        /// <summary>
        /// imageWidth and imageHeight give the dimensions of the flat pixels array. At one entry
        /// per pixel, a 4 by 3 image takes 12 entries.
        /// </summary>
        void ExportSeriesPixelsData(object svd, int[] pixels, int imageWidth, int imageHeight);
        void AddPointerTooltipData(object svd, object vd, double offsetX, double offsetY, List<string> categoryNames);
        void AddPointerTooltipWithDataLegend(object svd, object vd, double offsetX, double offsetY, object legendVd);

        object ExportPointerTooltipData(Polygon pointerShape, Polyline pointerOutlineShape, Rectangle lastRectangle, Rect viewport);

        /// <summary>
        /// Callout export takes the position and margins as separate doubles, along with the
        /// background rectangle, text block, font and leader line.
        /// </summary>
        void ExportCalloutData(double left, double top, double marginLeft, double marginTop, object svd, Rectangle calloutBackgrond, TextBlock calloutText, FontInfo font, Line calloutLeaderLine, string name, string[] tags);

        void ExportLayerVisualData(Series series, object svd);
    }
}
