/*
 * Nested layout types of TileManager. An enumerator generates a container for each item and wraps
 * it as a LayoutItem. LayoutItem presents one container to the grid bag layout, working out its
 * sizes, alignment and margin from item info, per-element constraints, last-element default
 * constraints and the container's own framework properties, and measuring the element when needed.
 * It also tracks target, current and original rects so a tile can move from a start position, or
 * from just outside the panel, toward where the layout puts it. For explicit row/column layouts,
 * ExplicitRowColumnLayoutItem groups a section of items under its own GridBagLayoutManager.
 * ExplicitItemConstraintWrapper shifts each item's row or column into section-local coordinates,
 * and ExplicitLayoutItemComparer orders constraints by span and then by start index.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using Infragistics.Reveal.Windows.Tiles;

namespace Infragistics.Reveal.Windows.Internal
{
    /// <summary>
    /// Represents the core <see cref="ILayoutContainer"/> used to layout the tiles in a <see cref="TilesView"/>.
    /// </summary>
    public partial class TileManager : ILayoutContainer
    {
        #region Type: LayoutItemGeneratorEnumerator

        private partial class LayoutItemGeneratorEnumerator : IEnumerator<ILayoutItem>
        {
            #region Methods

            /// <summary>
            /// Moves to the next element.
            /// </summary>
            /// <returns></returns>
            public bool MoveNext()
            {
                // Guard call made before any index is requested, so every MoveNext goes through
                // EnsureNotEndReached first.
                this.EnsureNotEndReached();

                // A negative index from GetNextIndexToGen ends the loop and the enumeration.
                int nextIndexToGen = this.GetNextIndexToGen();

                while (nextIndexToGen >= 0)
                {
                    // The data item is read at the same index the container is generated for, so
                    // the two stay paired in the layout item.
                    object item = _items[nextIndexToGen];

                    DependencyObject container = _genCache.GenerateElement(nextIndexToGen);
                    UIElement asElement = container as UIElement;
                    // Only null containers and collapsed UIElements are skipped; for those the
                    // loop asks for the next index and retries. A container that is not a
                    // UIElement is never skipped on visibility. The caller therefore sees only
                    // items with a generated, non-collapsed container.
                    if (container == null || (asElement != null && asElement.Visibility == Visibility.Collapsed))
                    {
                        nextIndexToGen = this.GetNextIndexToGen();
                        continue;
                    }

                    Dock enterFromSide;
                    // Items before the manager's last scroll position enter from the leading side,
                    // the rest from the trailing side. For example, with vertical orientation and
                    // _lastScrollPosition 10, index 7 gives Dock.Left and index 12 gives
                    // Dock.Right. Horizontal orientation uses Top and Bottom the same way.
                    if (nextIndexToGen < _manager._lastScrollPosition)
                        enterFromSide = _orientation == Orientation.Vertical ? Dock.Left : Dock.Top;
                    else
                        enterFromSide = _orientation == Orientation.Vertical ? Dock.Right : Dock.Bottom;

                    // The chosen side goes to InitializeLayoutItem with the container and item;
                    // the resulting layout item becomes the current element.
                    _currentItem = _manager.InitializeLayoutItem(container, item, enterFromSide);
                    return true;
                }

                // Reaching the end sets the flag and clears the current item.
                _isEndReached = true;
                _currentItem = null;
                // The manager's last-scrollable-item flag is set only when this enumerator is not
                // walking maximized tiles.
                if (!_enumerateMaximizedTiles)
                {
                    _manager._wasLastScrollableItemGened = true;
                }
                return false;
            }
            /// <summary>
            /// Resets the enumerator value.
            /// </summary>
            public void Reset()
            {
                // Restores the starting state, including the starting index value -2. The manager
                // flag set by MoveNext is left as it is.
                _isEndReached = false;
                _currentLogicalIndex = -2;
                _currentItem = null;
            }

            #endregion // Methods
        }

        #endregion // LayoutItemGeneratorEnumerator

        #region Type: LayoutItem

        /// <summary>
        /// Wraps one generated container for the layout engine. It keeps three rects: the target
        /// rect the layout assigns, a nullable current rect for where the tile is now, and an
        /// original rect for where a move started or last came to rest. It also caches the
        /// preferred size, the desired size and the last size passed to Measure, so the element is
        /// not re-measured on every query.
        /// </summary>
        internal class LayoutItem : ILayoutItem, IGridBagConstraint, ITileConstraints
        {
            #region Constructors

            /// <summary>
            /// Passes clearDimensions true, so a new item starts with empty size caches, no grid
            /// dimensions and both fill flags off.
            /// </summary>
            internal LayoutItem(DependencyObject container, object item, TileManager manager)
            {
                _manager = manager;
                _item = item;
                this.InitializeContainer(container, true);
            }

            #endregion // Constructors

            #region Internal Members

            /// <summary>
            /// True once OnAsyncDesiredSizeChange has been called more than three times, that is
            /// from the fourth call on. SetTargetRect then measures the element every time.
            /// </summary>
            internal bool AlwaysMeasureContainer
            {
                get { return _asyncDesiredSizeChangeCount > 3; }
            }

            internal DependencyObject Container
            {
                get { return _container; }
            }

            internal Rect? CurrentRectInternal
            {
                get { return _currentRect; }
            }

            /// <summary>
            /// Before any current rect is set, the target rect is returned moved to just outside
            /// the panel on the entry side. For example, target (50,20,100,80) entering from Top
            /// gives Y = -80, so its bottom edge sits at 0. From Right it gives X = panel
            /// ActualWidth.
            /// </summary>
            internal Rect CurrentRect
            {
                get
                {
                    if (_currentRect != null) { return _currentRect.Value; }

                    Rect currentRect = _targetRect;

                    switch (_enterFromSide)
                    {
                        case Dock.Top:
                            currentRect.Y = -currentRect.Height;
                            break;
                        case Dock.Bottom:
                            currentRect.Y = _manager._panel.ActualHeight;
                            break;
                        case Dock.Left:
                            currentRect.X = -currentRect.Width;
                            break;
                        case Dock.Right:
                            currentRect.X = _manager._panel.ActualWidth;
                            break;
                    }

                    return currentRect;
                }
                // The setter only acts on a real change. When the new current rect equals the
                // target, the tile counts as at rest: the target is recorded as the original rect
                // and the container state is saved for ShouldAnimateResize.
                set
                {
                    if (_currentRect != value)
                    {
                        _currentRect = value;

                        if (IsCurrentSameAsTarget)
                        {
                            _originalRect = _targetRect;
                            _lastAtRestTileState = _manager._panel.GetContainerState(_element);
                        }
                    }
                }
            }

            internal Dock EnterFromSide
            {
                get { return _enterFromSide; }
                set { _enterFromSide = value; }
            }

            /// <summary>
            /// False while no current rect has been set, even if a target rect exists.
            /// </summary>
            internal bool IsCurrentSameAsTarget
            {
                get
                {
                    if (_currentRect == null) { return false; }
                    return _currentRect == _targetRect;
                }
            }

            internal object Item
            {
                get { return _item; }
            }

            /// <summary>
            /// Looked up again on every access, with arguments false and -1; nothing is cached
            /// here.
            /// </summary>
            internal ItemInfoBase ItemInfo
            {
                get { return _manager.GetItemInfo(_item, false, -1); }
            }

            internal Rect OriginalRect
            {
                get { return _originalRect; }
            }

            internal Size PreferredSizeCache
            {
                get { return _preferredSizeCache; }
            }

            /// <summary>
            /// True when the container's state differs from the state saved the last time the
            /// current rect reached the target.
            /// </summary>
            internal bool ShouldAnimateResize
            {
                get
                {
                    TileState s = _manager._panel.GetContainerState(_container);
                    return _lastAtRestTileState != s;
                }
            }

            internal Rect TargetRect
            {
                get { return _targetRect; }
            }
            #endregion // Internal Members

            #region Private Members

            /// <summary>
            /// The generated container; _element is the same object when the container is a
            /// UIElement, otherwise null, and a null _element turns off measuring.
            /// </summary>
            private DependencyObject _container;
            private UIElement _element;
            private object _item;
            private TileManager _manager;

            /// <summary>
            /// Null until the item has been placed; CurrentRect then derives an off-panel starting
            /// rect.
            /// </summary>
            private Rect? _currentRect;
            private Rect _targetRect;
            private Rect _originalRect;

            private Dock _enterFromSide;
            private TileState _lastAtRestTileState;

            /// <summary>
            /// When set, these dimensions take over from the attached row and column properties in
            /// the IGridBagConstraint members.
            /// </summary>
            private GridBagLayoutItemDimensions _dimensions;
            private bool _fillAvailableRows;
            private bool _fillAvailableColumns;

            /// <summary>
            /// Incremented by OnAsyncDesiredSizeChange; drives AlwaysMeasureContainer.
            /// </summary>
            private int _asyncDesiredSizeChangeCount;
            /// <summary>
            /// Size.Empty marks the cache invalid; ILayoutItem.PreferredSize recomputes it on the
            /// next read.
            /// </summary>
            private Size _preferredSizeCache;
            private Size _desiredSizeCache;
            /// <summary>
            /// The size most recently passed to the element's Measure; EnsureMeasure and
            /// SetTargetRect compare against it.
            /// </summary>
            private Size _lastMeasureSize;

            /// <summary>
            /// Makes the next ILayoutItem.PreferredSize read recompute through
            /// GetPreferredSizeHelper.
            /// </summary>
            internal void DirtyPreferredSizeCache() { _preferredSizeCache = Size.Empty; }

            /// <summary>
            /// Refreshes _desiredSizeCache by measuring against the panel's last measure size, or
            /// against 1000x1000 when there is no panel. The measure itself runs only when a panel
            /// exists.
            /// </summary>
            private void EnsureMeasure()
            {
                if (null == _element)
                    return;

                // Passes true so GetPreferredSizeHelper does not call back into EnsureMeasure;
                // without the flag the two would call each other endlessly.
                Size preferredSizeFromConstraints = this.GetPreferredSizeHelper(true);
                bool needsMeasure = !_element.IsMeasureValid;
                Size measureSize = null != _manager._panel ? _manager._panel.LastMeasureSize : new Size(1000d, 1000d);

                if (!needsMeasure)
                {
                    // Because && binds tighter than ||, a valid element is re-measured when both
                    // the constraint size and the panel size differ from the last measured size,
                    // or when no desired size is cached.
                    needsMeasure =
                       preferredSizeFromConstraints != _lastMeasureSize &&
                       measureSize != _lastMeasureSize ||
                       _desiredSizeCache.IsEmpty;
                }

                if (needsMeasure)
                {
                    if (null != _manager._panel)
                    {
                        Size sizeToMeasure = measureSize;
                        // When the panel size equals the last measured size, the width is raised
                        // by (Millisecond + 1) / 1000, a value from 0.001 to 1.0, so Measure
                        // receives a constraint different from the previous one. For example, at
                        // millisecond 499 the width grows by 0.5.
                        if (measureSize == _lastMeasureSize)
                            sizeToMeasure.Width += (DateTime.Now.Millisecond + 1) / 1000.0;
                        // The unchanged panel size is recorded, not the raised one, so later
                        // comparisons still match the panel's own size.
                        _lastMeasureSize = measureSize;
                        _element.Measure(sizeToMeasure);
                        _desiredSizeCache = _element.DesiredSize;
                    }
                }
                else
                {
                    // With no measure needed, the cached desired size is refreshed from the
                    // element only when the panel size has not changed.
                    if (measureSize == _lastMeasureSize)
                       _desiredSizeCache = _element.DesiredSize;
                }
            }

            #endregion // Private Members

            #region Methods

            #region Internal Methods

            /// <summary>
            /// Starts from the non-synchronized preferred size. Then, when there is a panel, the
            /// manager is not in maximized mode and a synchronized size exists, it replaces
            /// dimensions according to the layout order: Vertical and Horizontal replace both,
            /// HorizontalVariable only the height, VerticalVariable only the width. Only positive
            /// synchronized values are used. For example, synchronized (200,0) under Vertical sets
            /// the width to 200 and keeps the height.
            /// </summary>
            internal Size GetPreferredSizeHelper(bool calledFromEnsureMeasure)
            {
                Size preferredSize = this.GetNonSynchronizedPreferredSize(calledFromEnsureMeasure);

                if (null != _manager._panel && !_manager._isInMaximizedMode)
                {
                    Size? synchronizedSize = _manager._synchronizedSize;
                    if (synchronizedSize != null)
                    {
                        bool synchronizeWidth = false;
                        bool synchronizeHeight = false;

                        switch (_manager._tileLayoutOrder)
                        {
                            case TileLayoutOrder.Vertical:
                            case TileLayoutOrder.Horizontal:
                                synchronizeHeight = synchronizeWidth = true;
                                break;
                            case TileLayoutOrder.HorizontalVariable:
                                synchronizeHeight = true;
                                break;
                            case TileLayoutOrder.VerticalVariable:
                                synchronizeWidth = true;
                                break;
                        }

                        if (synchronizeWidth)
                        {
                            if (synchronizedSize.Value.Width > 0)
                                preferredSize.Width = synchronizedSize.Value.Width;
                        }

                        if (synchronizeHeight)
                        {
                            if (synchronizedSize.Value.Height > 0)
                                preferredSize.Height = synchronizedSize.Value.Height;
                        }
                    }
                }

                return preferredSize;
            }
            /// <summary>
            /// Resolves each dimension separately, with NaN meaning still unresolved. The order is:
            /// item-info override (only when the tile state is Normal; with no panel the state
            /// counts as Normal), then per-element constraints, then last-element default
            /// constraints, then the element's measured desired size. An override that is positive
            /// in both dimensions is returned at once. For example, override (0,150) fixes the
            /// height at 150 and takes the width from the later sources.
            /// </summary>
            private Size GetNonSynchronizedPreferredSize(bool calledFromEnsureMeasure)
            {
                Size? preferredSizeFromItemInfo = null;
                double preferredWidth = double.NaN;
                double preferredHeight = double.NaN;

                TileState tilestate = null != _manager._panel ? _manager._panel.GetContainerState(_container) : TileState.Normal;
                if (TileState.Normal == tilestate)
                {
                    var itemInfo = this.ItemInfo;

                    #region ItemInfoBase

                    // First search in the ItemInfoBase.
                    if (null != itemInfo)
                    {
                        preferredSizeFromItemInfo = itemInfo.PreferredSizeOverride;
                        if (null != preferredSizeFromItemInfo)
                        {
                            if (preferredSizeFromItemInfo.Value.Width > 0 && preferredSizeFromItemInfo.Value.Height > 0)
                                return preferredSizeFromItemInfo.Value;

                            if (preferredSizeFromItemInfo.Value.Width > 0)
                                preferredWidth = preferredSizeFromItemInfo.Value.Width;
                            if (preferredSizeFromItemInfo.Value.Height > 0)
                                preferredHeight = preferredSizeFromItemInfo.Value.Height;
                        }
                    }

                    #endregion // ItemInfoBase
                }

                ITileConstraints preferredSizeFromElementConstraint = _manager.GetItemConstraints(_container);
                #region ElementConstraint

                if (null != preferredSizeFromElementConstraint)
                {
                    if (double.IsNaN(preferredWidth))
                        preferredWidth = preferredSizeFromElementConstraint.PreferredWidth;
                    if (double.IsNaN(preferredHeight))
                        preferredHeight = preferredSizeFromElementConstraint.PreferredHeight;
                }

                #endregion // ElementConstraint

                ITileConstraints preferredSizeFromLastElementConstraint = _manager.LastElementDefaultConstraints;
                #region LastElementConstraint

                if (null != preferredSizeFromLastElementConstraint)
                {
                    if (double.IsNaN(preferredWidth))
                        preferredWidth = preferredSizeFromLastElementConstraint.PreferredWidth;
                    if (double.IsNaN(preferredHeight))
                        preferredHeight = preferredSizeFromLastElementConstraint.PreferredHeight;
                }

                #endregion // LastElementConstraint

                // Skipped when called from EnsureMeasure or when there is no element, so a
                // dimension can stay NaN here.
                if (null != _element && !calledFromEnsureMeasure)
                {
                    if (double.IsNaN(preferredWidth))
                    {
                        // EnsureMeasure runs for each missing dimension; on the second call the
                        // measure is usually already valid, and the cached desired size is used
                        // again.
                        this.EnsureMeasure();
                        preferredWidth = _desiredSizeCache.Width;
                    }

                    if (double.IsNaN(preferredHeight))
                    {
                        this.EnsureMeasure();
                        preferredHeight = _desiredSizeCache.Height;
                    }
                }

                Size preferredSize = new Size(preferredWidth, preferredHeight);

                return preferredSize;
            }

            /// <summary>
            /// Size caches, grid dimensions and fill flags are cleared when asked or when the
            /// container changes. The container and element references are replaced only for a
            /// different container.
            /// </summary>
            internal void InitializeContainer(DependencyObject container, bool clearDimensions)
            {
                if (clearDimensions || container != _container)
                {
                    _preferredSizeCache = Size.Empty;
                    _desiredSizeCache = Size.Empty;

                    _dimensions = null;
                    _fillAvailableRows = false;
                    _fillAvailableColumns = false;
                }

                if (container == _container)
                    return;

                _container = container;
                _element = container as UIElement;
            }

            /// <summary>
            /// Shifts all three rects by the same vector; the current rect moves only if it has
            /// been set.
            /// </summary>
            internal void OffsetAllRects(Vector offset)
            {
                _targetRect.Offset(offset);
                _originalRect.Offset(offset);
                // The static Rect.Offset builds a new rect, because calling the mutating instance
                // Offset on a nullable's Value would change only a temporary copy.
                if (_currentRect != null)
                    _currentRect = Rect.Offset(_currentRect.Value, offset);
            }

            internal void OnAsyncDesiredSizeChange() { _asyncDesiredSizeChangeCount++; }

            /// <summary>
            /// Assigning dimensions turns both fill flags off, so SetFillAvailableColumns and
            /// SetFillAvailableRows must be called after SetDimensions to take effect.
            /// </summary>
            internal void SetDimensions(GridBagLayoutItemDimensions dimensions)
            {
                _fillAvailableRows = false;
                _fillAvailableColumns = false;
                _dimensions = dimensions;
            }

            /// <summary>
            /// The flag only matters while dimensions are set: ColumnSpan then returns 0.
            /// </summary>
            internal void SetFillAvailableColumns(bool fillAvailableColumns)
            {
                _fillAvailableColumns = fillAvailableColumns;
            }

            internal void SetFillAvailableRows(bool fillAvailableRows)
            {
                _fillAvailableRows = fillAvailableRows;
            }

            /// <summary>
            /// Records the target, and when measureElement is true and an element exists, decides
            /// whether to re-measure at the assigned size. It does so when the desired size exceeds
            /// the assigned size in either dimension, or when the last measured size is smaller
            /// than the assigned size; only the second case copies the new desired size into the
            /// cache. For example, desired 120x80 in an assigned 100x100 triggers a measure but
            /// keeps the cache. Last measured 100x50 with assigned 100x80 and a fitting desired
            /// size triggers a measure and updates the cache.
            /// </summary>
            internal void SetTargetRect(Rect rect, bool measureElement)
            {
                _targetRect = rect;

                if (measureElement & null != _element)
                {
                    bool needsMeasure = false;
                    bool updateDesiredWithMeasureResult = false;

                    Size assignedSize = rect.Size;
                    Size preferredSize = _element.DesiredSize;
                    if (CoreUtilities.GreaterThan(preferredSize.Height, assignedSize.Height) || CoreUtilities.GreaterThan(preferredSize.Width, assignedSize.Width))
                    {
                        needsMeasure = true;
                    }
                    else if (CoreUtilities.LessThan(_lastMeasureSize.Width, assignedSize.Width) || CoreUtilities.LessThan(_lastMeasureSize.Height, assignedSize.Height))
                    {
                        needsMeasure = true;
                        updateDesiredWithMeasureResult = true;
                    }

                    // The forced-measure mode wins. The panel is told a measure was bypassed only
                    // when no measure happens.
                    if (this.AlwaysMeasureContainer)
                        needsMeasure = true;
                    else if (!needsMeasure)
                        _manager._panel.OnChildMeasureBypassed(this);

                    if (needsMeasure)
                    {
                        // Recorded before measuring, so the next SetTargetRect or EnsureMeasure
                        // compares against this assigned size.
                        _lastMeasureSize = assignedSize;
                        _element.Measure(assignedSize);
                        if(updateDesiredWithMeasureResult)
                            _desiredSizeCache = _element.DesiredSize;
                    }
                }
            }

            /// <summary>
            /// Outside arrange the current rect is set too, so the tile jumps straight to the new
            /// rect; during arrange only the original rect changes.
            /// </summary>
            internal void SetOriginalRect(Rect rect, bool calledFromArrange)
            {
                _originalRect = rect;

                if (!calledFromArrange)
                    _currentRect = rect;
            }

            /// <summary>
            /// Makes the original rect the tile's present position; does nothing while no current
            /// rect has been set.
            /// </summary>
            internal void SnapshotCurrentRect()
            {
                if (_currentRect != null)
                    _originalRect = _currentRect.Value;
            }
            #endregion // Internal Methods

            #endregion // Methods

            #region ILayoutItem

            /// <summary>
            /// Per-element constraints give the first values, and last-element defaults fill any
            /// dimension still infinite. The result is then capped by the container's MaxWidth and
            /// MaxHeight. For example, a constraint MaxWidth of 300 with a container MaxWidth of
            /// 250 gives 250.
            /// </summary>
            Size ILayoutItem.MaximumSize
            {
                get
                {
                    double maxWidth = double.PositiveInfinity;
                    double maxHeight = double.PositiveInfinity;

                    ITileConstraints itemConstraints = _manager.GetItemConstraints(_container);
                    if (null != itemConstraints)
                    {
                        maxWidth = itemConstraints.MaxWidth;
                        maxHeight = itemConstraints.MaxHeight;
                    }

                    ITileConstraints lastElementConstraints = _manager.LastElementDefaultConstraints;
                    if (null != lastElementConstraints)
                    {
                        if (double.IsPositiveInfinity(maxWidth))
                            maxWidth = lastElementConstraints.MaxWidth;
                        if (double.IsPositiveInfinity(maxHeight))
                            maxHeight = lastElementConstraints.MaxHeight;
                    }

                    maxWidth = Math.Min(maxWidth, (double)_container.GetValue(FrameworkElement.MaxWidthProperty));
                    maxHeight = Math.Min(maxHeight, (double)_container.GetValue(FrameworkElement.MaxHeightProperty));

                    return new Size(maxWidth, maxHeight);
                }
            }

            /// <summary>
            /// Zero means unset. Last-element defaults fill zero dimensions, the container's
            /// MinWidth and MinHeight can only raise the value, and a dimension still at zero takes
            /// the manager's default minimum. For example, constraint 50 with container MinWidth 80
            /// gives 80; zero everywhere gives _defaultMinimunItemSize.Width.
            /// </summary>
            Size ILayoutItem.MinimumSize
            {
                get
                {
                    double minWidth = 0d;
                    double minHeight = 0d;

                    ITileConstraints itemConstraints = _manager.GetItemConstraints(_container);
                    if (null != itemConstraints)
                    {
                        minWidth = itemConstraints.MinWidth;
                        minHeight = itemConstraints.MinHeight;
                    }

                    ITileConstraints lastElementConstraints = _manager.LastElementDefaultConstraints;
                    if (null != lastElementConstraints)
                    {
                        if (minWidth == 0d)
                            minWidth = lastElementConstraints.MinWidth;
                        if (minHeight == 0d)
                            minHeight = lastElementConstraints.MinHeight;
                    }

                    minWidth = Math.Max(minWidth, (double)_container.GetValue(FrameworkElement.MinWidthProperty));
                    minHeight = Math.Max(minHeight, (double)_container.GetValue(FrameworkElement.MinHeightProperty));

                    if (minWidth == 0d)
                        minWidth = _manager._defaultMinimunItemSize.Width;
                    if (minHeight == 0d)
                        minHeight = _manager._defaultMinimunItemSize.Height;

                    return new Size(minWidth, minHeight);
                }
            }

            /// <summary>
            /// Kept until DirtyPreferredSizeCache or InitializeContainer clears it. It is computed
            /// with calledFromEnsureMeasure false, so reading it may measure the element.
            /// </summary>
            Size ILayoutItem.PreferredSize
            {
                get
                {
                    if (_preferredSizeCache.IsEmpty)
                        _preferredSizeCache = this.GetPreferredSizeHelper(false);

                    return _preferredSizeCache;
                }
            }

            Visibility ILayoutItem.Visibility
            {
                // A container that is not a UIElement is reported as Visible.
                get { return null == _element ? Visibility.Visible : _element.Visibility; }
            }

            #endregion // ILayoutItem

            #region IGridBagConstraint

            /// <summary>
            /// Assigned grid dimensions take precedence over the container's attached Column value.
            /// </summary>
            int IGridBagConstraint.Column 
            {
                get 
                {
                    if (_dimensions != null)
                        return _dimensions.Column;

                    return (int)_manager.GetRowColumnProperty(_container, TilesPanelBase.ColumnProperty);
                }
            }

            /// <summary>
            /// Returns 0 while dimensions are set and the fill-columns flag is on; without
            /// dimensions the attached ColumnSpan value is used.
            /// </summary>
            int IGridBagConstraint.ColumnSpan 
            {
                get 
                {
                    if (_dimensions != null)
                    {
                        if (_fillAvailableColumns)
                            return 0;

                        return _dimensions.ColumnSpan;
                    }

                    return (int)_manager.GetRowColumnProperty(_container, TilesPanelBase.ColumnSpanProperty);
                }
            }

            /// <summary>
            /// Weights always come from the attached property; assigned dimensions do not affect
            /// them.
            /// </summary>
            float IGridBagConstraint.ColumnWeight 
            {
                get 
                {
                    return (float)_manager.GetRowColumnProperty(_container, TilesPanelBase.ColumnWeightProperty);
                }
            }

            /// <summary>
            /// Falls back from per-element constraints to last-element defaults, and finally to the
            /// container's own HorizontalAlignment.
            /// </summary>
            HorizontalAlignment IGridBagConstraint.HorizontalAlignment 
            {
                get 
                {
                    HorizontalAlignment? ha = null;

                    ITileConstraints p = _manager.GetItemConstraints(_container);
                    if (p != null)
                    {
                        ha = p.HorizontalAlignment;
                        if (ha != null)
                            return ha.Value;
                    }

                    p = _manager.LastElementDefaultConstraints;
                    if (p != null)
                        ha = p.HorizontalAlignment;

                    if (ha != null)
                        return ha.Value;

                    return (HorizontalAlignment)_container.GetValue(FrameworkElement.HorizontalAlignmentProperty);
                }
            }

            /// <summary>
            /// Uses the same fallback chain, but the final fallback is a zero Thickness, not the
            /// container's Margin.
            /// </summary>
            Thickness IGridBagConstraint.Margin 
            {
                get 
                {
                    Thickness? thickness = null;

                    ITileConstraints p = _manager.GetItemConstraints(_container);
                    if (p != null)
                    {
                        thickness = p.Margin;
                        if (thickness != null)
                            return thickness.Value;
                    }

                    p = _manager.LastElementDefaultConstraints;
                    if (p != null)
                        thickness = p.Margin;

                    if (thickness != null)
                        return thickness.Value;

                    return new Thickness();
                }
            }

            /// <summary>
            /// Assigned grid dimensions take precedence over the attached Row value.
            /// </summary>
            int IGridBagConstraint.Row 
            {
                get 
                {
                    if (_dimensions != null)
                        return _dimensions.Row;

                    return (int)_manager.GetRowColumnProperty(_container, TilesPanelBase.RowProperty);
                }
            }

            /// <summary>
            /// Returns 0 while dimensions are set and the fill-rows flag is on.
            /// </summary>
            int IGridBagConstraint.RowSpan 
            {
                get 
                {
                    if (_dimensions != null)
                    {
                        if (_fillAvailableRows)
                            return 0;

                        return _dimensions.RowSpan;
                    }

                    return (int)_manager.GetRowColumnProperty(_container, TilesPanelBase.RowSpanProperty);
                }
            }

            float IGridBagConstraint.RowWeight 
            {
                get 
                {
                    return (float)_manager.GetRowColumnProperty(_container, TilesPanelBase.RowWeightProperty);
                }
            }

            /// <summary>
            /// Falls back from per-element constraints to last-element defaults, and finally to the
            /// container's VerticalAlignment.
            /// </summary>
            VerticalAlignment IGridBagConstraint.VerticalAlignment 
            {
                get 
                {
                    VerticalAlignment? valign = null;

                    ITileConstraints p = _manager.GetItemConstraints(_container);
                    if (p != null)
                    {
                        valign = p.VerticalAlignment;
                        if (valign != null)
                            return valign.Value;
                    }

                    p = _manager.LastElementDefaultConstraints;
                    if (p != null)
                        valign = p.VerticalAlignment;

                    if (valign != null)
                        return valign.Value;

                    return (VerticalAlignment)_container.GetValue(FrameworkElement.VerticalAlignmentProperty);
                }
            }

            #endregion // IGridBagConstraint 

            #region ITileConstraints

            /// <summary>
            /// These members expose the values resolved above, so the nullable results always have
            /// a value, and the preferred values read the cached ILayoutItem.PreferredSize.
            /// </summary>
            HorizontalAlignment? ITileConstraints.HorizontalAlignment
            {
                get { return ((IGridBagConstraint)this).HorizontalAlignment; }
            }

            Thickness? ITileConstraints.Margin
            {
                get { return ((IGridBagConstraint)this).Margin; }
            }

            double ITileConstraints.MaxHeight
            {
                get { return ((ILayoutItem)this).MaximumSize.Height; }
            }

            double ITileConstraints.MaxWidth
            {
                get { return ((ILayoutItem)this).MaximumSize.Width; }
            }

            double ITileConstraints.MinHeight
            {
                get { return ((ILayoutItem)this).MinimumSize.Height; }
            }

            double ITileConstraints.MinWidth
            {
                get { return ((ILayoutItem)this).MinimumSize.Width; }
            }

            double ITileConstraints.PreferredHeight
            {
                get { return ((ILayoutItem)this).PreferredSize.Height; }
            }

            double ITileConstraints.PreferredWidth
            {
                get { return ((ILayoutItem)this).PreferredSize.Width; }
            }

            VerticalAlignment? ITileConstraints.VerticalAlignment
            {
                get { return ((IGridBagConstraint)this).VerticalAlignment; }
            }
            #endregion // ITileConstraints
        }

        #endregion // Type: LayoutItem

        #region Type: ExplicitItemConstraintWrapper

        /// <summary>
        /// Presents an item's constraint to a section's own grid bag manager. Row and column are
        /// shifted by the section's offsets; every other member passes through unchanged.
        /// </summary>
        private class ExplicitItemConstraintWrapper : IGridBagConstraint
        {
            private ExplicitRowColumnLayoutItem _containerItem;
            private IGridBagConstraint _sourceConstraint;

            internal ExplicitItemConstraintWrapper(ExplicitRowColumnLayoutItem containerItem, IGridBagConstraint sourceConstraint)
            {
                _containerItem = containerItem;
                _sourceConstraint = sourceConstraint;
            }

            #region IGridBagConstraint Implementation

            /// <summary>
            /// The offset is negative of the section's start on its layout axis and zero on the
            /// other axis. For example, a section starting at row 4 has RowOffset -4, so an item at
            /// row 5 becomes row 1 inside the section.
            /// </summary>
            public int Column { get { return _sourceConstraint.Column + _containerItem.ColumnOffset; } }
            public int ColumnSpan { get { return _sourceConstraint.ColumnSpan; } }
            public float ColumnWeight { get { return _sourceConstraint.ColumnWeight; } }
            public HorizontalAlignment HorizontalAlignment { get { return _sourceConstraint.HorizontalAlignment; } }
            public Thickness Margin { get { return _sourceConstraint.Margin; } }
            public int Row { get { return _sourceConstraint.Row + _containerItem.RowOffset; } }
            public int RowSpan { get { return _sourceConstraint.RowSpan; } }
            public float RowWeight { get { return _sourceConstraint.RowWeight; } }
            public VerticalAlignment VerticalAlignment { get { return _sourceConstraint.VerticalAlignment; } }

            #endregion // IGridBagConstraint Implementation
        }

        #endregion // ExplicitItemConstraintWrapper

        #region Type: ExplicitLayoutItemComparer

        /// <summary>
        /// Orders constraints by span on the behavior's axis, largest first, and breaks ties by
        /// ascending start index. Row spans and rows are used under
        /// SynchronizeTileHeightsAcrossColumns, column spans and columns otherwise.
        /// </summary>
        private class ExplicitLayoutItemComparer : Comparer<IGridBagConstraint>
        {
            ExplicitLayoutTileSizeBehavior _behavior;
            internal ExplicitLayoutItemComparer(ExplicitLayoutTileSizeBehavior behavior)
            {
                _behavior = behavior;
            }

            public override int Compare(IGridBagConstraint x, IGridBagConstraint y)
            {
                // References that are equal compare as 0; a null sorts before any non-null value.
                if (x == y)
                    return 0;
                if (x == null)
                    return -1;
                if (y == null)
                    return 1;

                int xSpan;
                int ySpan;
                if (_behavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    xSpan = x.RowSpan;
                    ySpan = y.RowSpan;
                }
                else
                {
                    xSpan = x.ColumnSpan;
                    ySpan = y.ColumnSpan;
                }

                // For example, row spans 3 and 1 give -1, so the span-3 item comes first.
                if (xSpan != ySpan)
                {
                    if (xSpan > ySpan)
                        return -1;
                    else
                        return 1;
                }

                int xIndex;
                int yIndex;
                if (_behavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    xIndex = x.Row;
                    yIndex = y.Row;
                }
                else
                {
                    xIndex = x.Column;
                    yIndex = y.Column;
                }

                // For equal spans, starts 2 and 5 give -3, putting the lower start first.
                return xIndex - yIndex;
            }
        }

        #endregion // ExplicitLayoutItemComparer

        #region Type: ExplicitRowColumnLayoutItem

        internal partial class ExplicitRowColumnLayoutItem : ILayoutItem, IGridBagConstraint, ITileConstraints
        {
            #region Private Members

            private TileManager _manager;
            /// <summary>
            /// Each section owns a separate grid bag manager that lays out its items inside the
            /// section's rect.
            /// </summary>
            private GridBagLayoutManager _gridBagManager = new GridBagLayoutManager();
            private int _column;
            private int _columnOffset;
            private int _columnSpan;
            private float _columnWeight;
            private int _row;
            private int _rowOffset;
            private int _rowSpan;
            private float _rowWeight;
            private Rect _rect;
            private Size _preferredSize;
            /// <summary>
            /// Starts unbounded; like the other sizes, it stays at its start value until
            /// CalculateminMaxPreffered runs.
            /// </summary>
            private Size _maxSize = new Size(double.PositiveInfinity, double.PositiveInfinity);
            private Size _minSize;

            #endregion // Private Members

            #region Non-Public Methods

            /// <summary>
            /// Under SynchronizeTileHeightsAcrossColumns the section takes column 0 with span 1 and
            /// covers rows from the section start over its span. Otherwise it covers columns and
            /// takes row 0 with span 1. The offset is negative of the start, so items are placed
            /// relative to the section's origin.
            /// </summary>
            internal ExplicitRowColumnLayoutItem(TileManager manager, ExplicitRowColumnSection section)
            {
                _manager = manager;
                if (_manager._explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    _column = 0;
                    _columnSpan = 1;
                    _row = section._startRowCol;
                    _rowSpan = section._span;
                    _rowOffset = -_row;
                }
                else
                {
                    _column = section._startRowCol;
                    _columnSpan = section._span;
                    _columnOffset = -_column;
                    _row = 0;
                    _rowSpan = 1;
                }

                LayoutItemsCollection layoutItems = _gridBagManager.LayoutItems;
                // Each item is cast to ILayoutItem and added with a wrapper, so section items must
                // implement both interfaces.
                foreach (IGridBagConstraint item in section._items)
                    layoutItems.Add((ILayoutItem)item, new ExplicitItemConstraintWrapper(this, item));
            }

            internal Rect Rect
            {
                get { return _rect; }
                // Every assignment re-runs the section's grid bag layout with the new rect.
                set
                {
                    _rect = value;
                    _gridBagManager.LayoutContainer(_manager, this);
                }
            }

            internal int ColumnOffset { get { return _columnOffset; } }
            internal int RowOffset { get { return _rowOffset; } }
            internal GridBagLayoutManager GridBagManager { get { return _gridBagManager; } }

            /// <summary>
            /// Must run before the outer layout reads this item; until then the minimum and
            /// preferred sizes are zero and the maximum is infinite. The weight on the section's
            /// axis is the sum of its internal weights over its span; the other axis gets 0. For
            /// example, internal row weights [1, 2, 0.5] with span 3 give a row weight of 3.5.
            /// </summary>
            internal void CalculateminMaxPreffered()
            {
                _minSize = _gridBagManager.CalculateMinimumSize(_manager, _gridBagManager);
                _maxSize = _gridBagManager.CalculateMaximumSize(_manager, _gridBagManager);
                _preferredSize = _gridBagManager.CalculatePreferredSize(_manager, _gridBagManager);

                if (_manager._explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    _columnWeight = 0;
                    _rowWeight = SumWeights(_gridBagManager.RowWeights, _row + _rowOffset, _rowSpan);
                }
                else
                {
                    _columnWeight = SumWeights(_gridBagManager.ColumnWeights, _column + _columnOffset, _columnSpan);
                    _rowWeight = 0;
                }
            }

            /// <summary>
            /// The end index is clipped to the array, the start is not. For example, two weights
            /// with index 0 and span 3 clip end from 2 to 1 and sum both. An empty array gives end
            /// -1 and a sum of 0.
            /// </summary>
            private static float SumWeights(float[] weights, int index, int span)
            {
                int start = index;
                int end = start + span - 1;
                int count = weights.Length;

                if (end >= count)
                    end = count - 1;

                float sum = 0;

                for (int i = start; i <= end; i++)
                    sum += weights[i];

                return sum;
            }

            /// <summary>
            /// True only when start and span on the behavior's axis match the section, and the
            /// section holds the same items in the same order.
            /// </summary>
            internal bool isEquivalent(ExplicitRowColumnSection section)
            {
                if (_manager._explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.SynchronizeTileHeightsAcrossColumns)
                {
                    if (_row != section._startRowCol ||
                        _rowSpan != section._span)
                        return false;
                }
                else
                {
                    if (_column != section._startRowCol ||
                         _columnSpan != section._span)
                        return false;
                }

                LayoutItemsCollection sectionItems = _gridBagManager.LayoutItems;
                int count = section._items.Count;
                if (count != sectionItems.Count)
                    return false;
                for (int i = 0; i < count; i++)
                {
                    // The casts to object force a reference comparison.
                    if ((object)section._items[i] != (object)sectionItems[i])
                        return false;
                }

                return true;
            }

            #endregion // Non-Public Methods

            #region ILayoutItem & IGridBagConstraint Implementation

            /// <summary>
            /// These values come from the last CalculateminMaxPreffered call.
            /// </summary>
            Size ILayoutItem.MaximumSize { get { return _maxSize; } }
            Size ILayoutItem.MinimumSize { get { return _minSize; } }
            Size ILayoutItem.PreferredSize { get { return _preferredSize; } }
            Visibility ILayoutItem.Visibility { get { return Visibility.Visible; } }

            int IGridBagConstraint.Column { get { return _column; } }
            int IGridBagConstraint.ColumnSpan { get { return _columnSpan; } }
            float IGridBagConstraint.ColumnWeight { get { return _columnWeight; } }
            /// <summary>
            /// A section always stretches across its cell and has no margin.
            /// </summary>
            HorizontalAlignment IGridBagConstraint.HorizontalAlignment { get { return HorizontalAlignment.Stretch; } }
            Thickness IGridBagConstraint.Margin { get { return new Thickness(0); } }
            int IGridBagConstraint.Row { get { return _row; } }

            #endregion // ILayoutItem & IGridBagConstraint Implementation
        }

        #endregion // ExplicitRowColumnLayoutItem
    }
}
