/*
 * Collects the gesture, pointer, keyboard and tile zoom handling of a SeriesViewer behind one
 * interface. The hover, selection and focus highlighting managers and the scrollbar manager are
 * read-only properties. Every handler whose name starts with On receives the viewer first. Drag,
 * pinch and zoom each have start, delta and completion handlers, and manipulation has start and
 * cancel handlers.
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
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;
using System.Windows.Input;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Provides access to methods to facilitate chart interactions for <see cref="SeriesViewer"/>
    /// to be better organized together.
    /// </summary>
    [ObfuscationPrefix("f$")]
    internal interface ISeriesViewerInteractionManager
    {
        void OnStateChanged(SeriesViewer target);

        void OnDragDelta(SeriesViewer target, Point point);

        void OnPlotAreaHold(SeriesViewer target, Point pt);

        void OnDragStarted(SeriesViewer target, Point pt, bool isFinger);

        void OnDragCompleted(SeriesViewer target, Point point);

        void OnZoomStart(SeriesViewer target);

        void OnPinchStarted(SeriesViewer target, Point point);

        /// <summary>
        /// Zoom calls carry separate x and y scale deltas plus an isotropic one. Pinch calls carry
        /// a single double and an anchor Point instead.
        /// </summary>
        void OnZoomStarted(SeriesViewer target, Point point, double deltaScaleX, double deltaScaleY, double isoDeltaScale);
        
        void OnPinchDelta(SeriesViewer target, double p, Point anchor);

        void OnZoomDelta(SeriesViewer target, Point p, double deltaScaleX, double deltaScaleY, double isoDeltaScale);

        void OnManipulationStarted(SeriesViewer target, Point point);

        void OnPinchCompleted(SeriesViewer target, double p, Point anchor);

        void OnGestureCompleted(SeriesViewer target, Point pt);

        void OnManipulationCancelled(SeriesViewer target, Point pt);

        void OnZoomCompleted(SeriesViewer target, Point pt, double scaleDeltaX, double scaleDeltaY, double isoScaleDelta);

        void OnContactStarted(SeriesViewer target, Point pt, bool isFinger);

        void OnZoomPanInteractionStarting(SeriesViewer target);
        
        void OnZoomPanInteractionEnding(SeriesViewer target);

        /// <summary>
        /// The tile zoom members start a tiled zoom and end it. They clear its cache immediately or
        /// deferred, and they clear the visible tiles.
        /// </summary>
        void StartTiledZoomIfNecessary(SeriesViewer target);

        void EndTiledZoomIfRunning(SeriesViewer target);

        void ClearTileZoomCache(SeriesViewer target);

        void OnContactMoved(SeriesViewer target, Point pt, bool isFinger);

        void OnContactCompleted(SeriesViewer target, Point pt, bool isFinger, bool isSecondaryFinger);

        void RenderCrosshairs(SeriesViewer target);

        void OnPreferHigherResolutionTilesChanged(SeriesViewer target);

        /// <summary>
        /// OnKeyDown and OnMouseWheel return a bool to the caller, while every other handler
        /// returns void.
        /// </summary>
        bool OnKeyDown(SeriesViewer target, Key key);

        bool OnMouseWheel(SeriesViewer target, Point pt, double delta);

        void OnDoubleTap(SeriesViewer target, Point pt);

        void DeferredClearOfTileZoomCache(SeriesViewer target);

        void ClearVisibleTiles(SeriesViewer target);

        /// <summary>
        /// GetDragState is the only method that takes no arguments, and it returns the drag state
        /// as a Rect.
        /// </summary>
        Rect GetDragState();

        IHighlightingManager HighlightingManager { get; }

        IHighlightingManager SelectionHighlightingManager { get; }

        IHighlightingManager FocusHighlightingManager { get; }

        ISeriesViewerScrollbarManager ScrollbarManager { get; }

        void SimulateHover(SeriesViewer target, Point point);

        /// <summary>
        /// Selection add and remove take a Series rather than the viewer, along with the item and
        /// its index.
        /// </summary>
        void AddToSelection(Series target, object item, int index);

        void RemoveFromSelection(Series target, object item, int index);
    }
}
