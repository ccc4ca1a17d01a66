/*
 * Gathers the interaction work of a Series behind one interface. That work covers hit testing
 * against strokes, polygons and shapes, finding item indexes and values under a world point, and
 * highlight, selection and focus changes. It also covers mouse and tooltip handling and alternate
 * views keyed by string. Every method except ClearHighlights takes the affected Series first, so
 * one manager can serve any series. Properties such as LastHoverItem, MouseIsOver and
 * IsSelectionActive expose the manager's current state.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;
using System.Windows.Media;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Provides access to methods used to facilitate chart interactions for <see cref="Series"/>
    /// to be better organized together.
    /// </summary>
    [ObfuscationPrefix("a$")]
    internal interface ISeriesInteractionManager
    {
        /// <summary>
        /// Several helpers take a Func&lt;Point, double&gt; that returns an exact unsorted index
        /// for a world point, so the caller decides how positions map to items. Offset and count
        /// travel alongside it.
        /// </summary>
        double GetDistanceToIndexHelper(Series target, Point world, int index, Axis axis, ScalerParams scalerParams, double offset, int count, Func<Point, double> getExactUnsortedIndex);
        /// <summary>
        /// Returns a double for the given column. The caller passes the useInterpolation and
        /// skipUnknowns flags on each lookup, together with the axis and its ScalerParams.
        /// </summary>
        double GetSeriesValueHelper(Series target, IList<double> column, Point world, Axis axis, ScalerParams pars, double offset, Func<Point, double> getExactUnsortedIndex, bool useInterpolation, bool skipUnknowns);
        /// <summary>
        /// Receives both the sorted neighbours, prevItem and nextItem, and the unsorted ones, plus
        /// isSorting. This lets one call serve sorted and unsorted data.
        /// </summary>
        double GetInterpolatedSeriesValue(Series target, double p, IList<double> column, int prevItem, int nextItem, int unsortedPrevItem, int unsortedNextItem, double offset, bool isSorting);
        /// <summary>
        /// This method and GetNextOrExactIndexHelper take the same arguments and return int
        /// indexes, one looking before the world point and one looking after it.
        /// </summary>
        int GetPreviousOrExactIndexHelper(Series target, Point world, bool skipUnknowns, Axis indexAxis, Func<Point, double> getExactUnsortedIndex, IList<double> valueColumn);
        bool TestHighLowStrokeOver(Series target, Point position, bool isFinger);
        double[][] GetMatchingBuckets(Series target, CategoryAxisBase categoryAxis, List<double[]> buckets, int bucketSize, int firstBucket, Point world, bool skipUnknowns);
        /// <summary>
        /// Takes the same arguments as GetMatchingBuckets, but returns the positions of the
        /// matching buckets as ints instead of the bucket value arrays.
        /// </summary>
        int[] GetMatchingBucketIndexes(Series target, CategoryAxisBase categoryAxis, List<double[]> buckets, int bucketSize, int firstBucket, Point world, bool skipUnknowns);
        bool TestNearStroke(Series target, Point position, bool isFinger, PathGeometry pathData1);
        bool TestOverPoly(Series series, Point position, PathGeometry pathData1);
        int GetNextOrExactIndexHelper(Series target, Point world, bool skipUnknowns, Axis indexAxis, Func<Point, double> getExactUnsortedIndex, IList<double> valueColumn);
        double GetExactUnsortedItemIndexHelper(Series target, Point world, Axis axis);
        bool TestShapesOver(Series target, Point position, bool isFinger);
        /// <summary>
        /// The value lookup and the previous and next index lookups arrive as delegates. The
        /// resulting Point therefore depends on whatever those three functions return for the world
        /// point.
        /// </summary>
        Point GetSeriesValuePositionHelper(Series target, Point world, bool useInterpolation, bool skipUnknowns, double offset, Axis valueAxis, Axis indexAxis, Func<Point, bool, bool, double> getSeriesValue, Func<Point, bool, int> getPrevious, Func<Point, bool, int> getNext);
        void ModifyHighlights(Series target, object item, Point world, bool fromFinger, bool directlyOver, bool leaving, bool forceFullRange, bool isClosest, bool isLeavingPlot);
        void ClearHighlights();
        /// <summary>
        /// Takes three HighlightingInfo states (hover, selection and focus) and six progress
        /// values, a main and a secondary one for each state. isStroke separates the stroke case
        /// from the fill case for the brush being adjusted.
        /// </summary>
        Brush ApplyHighlightingColor(Series target, HighlightingInfo info, HighlightingInfo selectionInfo, HighlightingInfo focusInfo, double othersProgress, double secondaryOthersProgress, double othersSelectionProgress, double secondaryOthersSelectionProgress, double othersFocusProgress, double secondaryOthersFocusProgress, Brush brush, bool isStroke);
        double ApplyHighlightingThickness(Series target, HighlightingInfo info, HighlightingInfo selectionInfo, HighlightingInfo focusInfo, double thickness);
        double ApplyHighlightingOpacity(Series target, HighlightingInfo info, HighlightingInfo selectionInfo, HighlightingInfo focusInfo, double opacity, double othersProgress, double secondaryOthersProgress, double othersSelectionProgress, double secondaryOthersSelectionProgress, double othersFocusProgress, double secondaryOthersFocusProgress, double fadeOpacity, bool isMainShape);


        /// <summary>
        /// Pointer events come as enter, move, leave, left and right button down and up, and lost
        /// capture. Only the enter, move and leave handlers carry an isFinger flag.
        /// </summary>
        void OnMouseEnter(Series target, Point pt, object source, object data, bool isFinger);

        void SimulateHover(Series target, Point point);

        void OnMouseMove(Series target, Point point, object source, object data, bool isFinger);

        void OnMouseLeave(Series target, Point pt, object p, object data, bool isFinger);

        void OnLeftButtonDown(Series target, Point pt, object source, object data);

        void OnMouseLeftButtonUp(Series target, Point pt, object source, object data);

        void OnLostMouseCapture(Series target, Point pt, object source, object data);

        void OnRightButtonDown(Series target, Point pt, object source, object data);

        void OnRightButtonUp(Series target, Point pt, object source, object data);
        bool IsMouseLeaveDeferred { get; }
        object LastHoverItem { get; }
        void UpdateToolTipValue(Series target, object p);
        void ShowToolTip(Series target, Point pt, Action<object> add);
        void HideTooltip(Series target);
        void RemoveToolTipFromCurrentParent(Series target);
        bool MouseIsOver { get; }
        Dictionary<string, SeriesView> AlternateViews { get; }
        bool IsSelectionActive { get; }

        /// <summary>
        /// AlternateViews maps a string identifier to a SeriesView. This method and
        /// RemoveAlternateView use the same identifiers, and RemoveAllAlternateViews takes the
        /// viewer being left.
        /// </summary>
        void EnsureAlternateView(Series target, Rect viewportRect, Rect windowRect, string viewIdentifier, double effectiveScalingRatio);

        void RemoveAllAlternateViews(Series target, SeriesViewer oldViewer);

        void RemoveAlternateView(Series target, string viewIdentifier, SeriesViewer oldViewer);

        /// <summary>
        /// Selection works per item and index, or for a whole series. Focus works per item and
        /// index only.
        /// </summary>
        void AddToSelection(Series target, object item, int index);

        void AddSeriesToSelection(Series target);

        void RemoveFromSelection(Series target, object item, int index);

        void RemoveSeriesFromSelection(Series target);

        void AddToFocused(Series target, object item, int index);

        void RemoveFromFocused(Series target, object item, int index);
    }
}
