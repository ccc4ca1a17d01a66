/*
 * Declares what a SeriesViewer needs from its scrollbar handling. This covers a settable execution
 * context, animator and owner, reactions to scrollbar mode and position changes, layout and
 * appearance updates, and drag handling. Dimension and appearance updates pass the horizontal and
 * vertical values side by side.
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




using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    internal interface ISeriesViewerScrollbarManager
    {
        IExecutionContext ExecutionContext { get; set; }
        DoubleAnimator Animator { get; set; }
        SeriesViewer Owner { get; set; }

        void OnHorizontalScrollbarModeChanged(SeriesViewerScrollbarMode mode);

        void OnVerticalScrollbarModeChanged(SeriesViewerScrollbarMode mode);

        /// <summary>
        /// Receives both the old and new actual window rects and the old and new viewport rects, so
        /// an implementation can compare before and after.
        /// </summary>
        void UpdateScrollbars(SeriesViewer viewer, Rect oldActualWindowRect, Rect actualWindowRect, Rect oldViewportRect, Rect viewportRect);

        void UpdateBarDimensions(SeriesViewer viewer, double hBarHeight, double hBarCornerRadius, double hBarPlotInset, bool hBarAddAutoInsets, double hBarStartInset, double hBarEndInset, double vBarWidth, double vBarCornerRadius, double vBarPlotInset, bool vBarAddAutoInsets, double vBarStartInset, double vBarEndInset);

        void UpdateBarAppearance(SeriesViewer viewer, Brush hBarFill, Brush vBarFill, Brush hBarStroke, Brush vBarStroke, double hBarStrokeThickness, double vBarStrokeThickness, double hBarMaxOpacity, double vBarMaxOpacity);

        void OnCrosshairMoved(Point point);

        /// <summary>
        /// Returns a bool saying whether a point should go to the scrollbars. The drag methods take
        /// the same point and isFinger pair. A drag has both a complete method and a cancel method,
        /// and the cancel method takes no point.
        /// </summary>
        bool ShouldHandleInteraction(Point point, bool isFinger);

        void OnScrollbarDrag(Point pt, bool isFinger);

        void OnScrollbarDragComplete(Point pt, bool isFinger);

        void OnScrollbarDragCancel();

        void UpdateVerticalScrollbarPosition(SeriesViewerVerticalScrollbarPosition position);

        void UpdateHorizontalScrollbarPosition(SeriesViewerHorizontalScrollbarPosition position);
    }
}
