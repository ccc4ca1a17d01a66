/*
 * Lays out one content visual per visible row or column header of a scroll region, and leaves the
 * visual type and how it is filled to subclasses. Measure reconciles a dictionary of HeaderInfo,
 * keyed by worksheet item index, with the region's current item positions. It recycles the visuals
 * of headers that are no longer shown and sizes the strip from the largest content plus a sample
 * header. Arrange then centers each header in its slot and clips it when it does not fit, so
 * Measure must have run for the current positions first. A property-change listener decides which
 * changes need re-layout and which need only a repaint.
 */
namespace Infragistics.Controls.Grids.Core
{
    using Infragistics;
    using Infragistics.Collections;
    using Infragistics.Controls.Grids;
    using Infragistics.Controls.Primitives;
    using Infragistics.Documents.Excel;
    using Infragistics.Win;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.CompilerServices;

    internal abstract class SpreadsheetHeaderContentLayerBase<TVisual> : SpreadsheetRendererElementLayer<SpreadsheetScrollRegion> where TVisual: class
    {
        /// <summary>
        /// Maps a worksheet item index to its header info. Each measure rebuilds it, so afterwards
        /// it holds exactly the indexes in ActualItemPositions, or nothing when there are none.
        /// </summary>
        private System.Collections.Generic.Dictionary<int, HeaderInfo> _headers;
        private IPropertyChangeListener _listener;
        /// <summary>
        /// Sample header initialized for index 100 and used only for sizing. Setting it to null
        /// makes the next measure re-initialize every header, not just new ones.
        /// </summary>
        private HeaderInfo _measureHeaderInfo;
        /// <summary>
        /// When true, the base layer's measure and arrange also run before this layer's own work.
        /// </summary>
        private readonly bool _needsRenderer;

        internal SpreadsheetHeaderContentLayerBase(SpreadsheetScrollRegion rowOrColumn, IRendererElementLayerView<SpreadsheetScrollRegion, ISpreadsheetGraphics> view, bool needsRenderer=false) : base(rowOrColumn, view, PredefinedSpreadsheetLayers.CellValues)
        {
            this._needsRenderer = needsRenderer;
            this._headers = new System.Collections.Generic.Dictionary<int, HeaderInfo>();
            Action<SpreadsheetHeaderContentLayerBase<TVisual>, object, string, object> listenerAction = new Action<SpreadsheetHeaderContentLayerBase<TVisual>, object, string, object>(this.OnSubObjectPropertyChanged);
            this._listener = new PropertyChangeListener<SpreadsheetHeaderContentLayerBase<TVisual>>(this, listenerAction, false);
            SpreadsheetUtilities.AddListener(rowOrColumn, this._listener, true);
        }

        internal override RenderLayerType LayerType
        {
            get
            {
                return RenderLayerType.Foreground;
            }
        }

        /// <summary>
        /// Live view over the dictionary values, so it reflects whatever the last measure left.
        /// </summary>
        protected System.Collections.Generic.IEnumerable<HeaderInfo> Headers
        {
            get
            {
                return this._headers.Values;
            }
        }

        /// <summary>
        /// The zoomed final size is divided by zoom so slots use the same unzoomed units as
        /// HeaderInfo Width and Height. For example, width 80 at zoom 2 gives 40.
        /// </summary>
        protected internal override Portable.Rect ArrangeOverride(Portable.Size finalSize)
        {
            if (this._needsRenderer)
            {
                base.ArrangeOverride(finalSize);
            }
            Portable.Rect rect = new Portable.Rect(0.0, 0.0, finalSize.Width, finalSize.Height);
            SpreadsheetScrollRegion viewModel = base.ViewModel;
            double zoomLevel = viewModel.ZoomLevel;
            bool isRowHeader = viewModel.IsRowHeader;
            double x = 0.0;
            double num3 = 0.0;
            double num4 = finalSize.Width / zoomLevel;
            double num5 = finalSize.Height / zoomLevel;
            // Item i occupies the span between boundaries i and i+1 and is paired with
            // actualItemPositions[i], so the loop runs one fewer time than there are boundaries.
            double[] relativeItemPositions = viewModel.GetRelativeItemPositions(false, true);
            int index = relativeItemPositions.Length - 1;
            ObservableCollectionExtended<WorksheetItemPosition> actualItemPositions = viewModel.ActualItemPositions;
            bool flag2 = viewModel.HasAnyVisibleSelection();
            ISpreadsheetResourceProvider resourceProvider = viewModel.ResourceProvider;
            double dpiOffset = 1.0;
            // Shifts the start by one unit along the item axis. The cross axis keeps its full
            // extent, except that height is always one unit short.
            if (isRowHeader)
            {
                num3 += dpiOffset;
            }
            else
            {
                x += dpiOffset;
            }
            double width = Math.Max((double) (num4 - x), (double) 0.0);
            double height = Math.Max((double) ((num5 - num3) - 1.0), (double) 0.0);
            for (int i = 0; i < index; i++)
            {
                SpreadsheetHeaderState state;
                double num11 = relativeItemPositions[i];
                double num12 = relativeItemPositions[i + 1];
                WorksheetItemPosition position = actualItemPositions[i];
                // The dictionary indexer throws if Measure created no entry for this item index,
                // which is why Measure must precede Arrange for the same positions.
                HeaderInfo info = this._headers[position.Index];
                if (isRowHeader)
                {
                    num3 = (double) (num11 + dpiOffset);
                    num5 = (double) (num12 + dpiOffset);
                    height = Math.Max((double) ((num5 - num3) - 1.0), (double) 0.0);
                }
                else
                {
                    x = num11 + dpiOffset;
                    num4 = num12 + dpiOffset;
                    width = Math.Max((double) (num4 - x), (double) 0.0);
                }
                state = viewModel.GetHeaderState(position.Index);
                // A placed header whose state changed is re-initialized with the new state. A
                // header that Measure just initialized only records its state.
                if (info.IsVerified)
                {
                    if (info.State != state)
                    {
                        info.IsVerified = false;
                        info.State = state;
                        this.InitializeHeaderInfo(viewModel, info, position.Index, viewModel.GetHeaderText(position.Index));
                    }
                }
                else
                {
                    info.State = state;
                }
                // Clip example: content 30 wide in a 20-wide slot gives clip x = 15 - 10 = 5 and
                // width 20. The offset below becomes x + 10 - 15 = x - 5, so the middle 20 units
                // lie exactly over the slot.
                if ((info.Width > width) || (info.Height > height))
                {
                    double num13 = Math.Min(width, info.Width);
                    double num14 = Math.Min(height, info.Height);
                    info.InitializeClip(((info.Width / 2.0) - (num13 / 2.0)), ((info.Height / 2.0) - (num14 / 2.0)), num13, num14);
                }
                else
                {
                    info.RemoveClip();
                }
                // Centers the content in its slot on both axes. Content smaller than its slot gets
                // a positive inset.
                info.SetOffset((x + ((width / 2.0) - (info.Width / 2.0))), (num3 + ((height / 2.0) - (info.Height / 2.0))));
                // Marks the header as placed with its current state, so later arranges
                // re-initialize it only when the state changes.
                info.IsVerified = true;
            }
            return rect;
        }

        /// <summary>
        /// Sizes only the cross axis, width for a row header and height for a column header. The
        /// other dimension stays 0.
        /// </summary>
        protected internal override Portable.Size MeasureOverride(Portable.Size availableSize)
        {
            if (this._needsRenderer)
            {
                base.MeasureOverride(availableSize);
            }
            SpreadsheetScrollRegion viewModel = base.ViewModel;
            Portable.Size size = new Portable.Size();
            bool isRowHeader = viewModel.IsRowHeader;
            double zoomLevel = viewModel.ZoomLevel;
            if ((viewModel == null) || (viewModel.ActualItemPositions.Count == 0))
            {
                this.RemoveAllVisuals();
                this._headers.Clear();
            }
            else
            {
                // Carries over infos for indexes that are still present. Whatever remains in the
                // copy belongs to headers that are no longer shown.
                System.Collections.Generic.Dictionary<int, HeaderInfo> dictionary = new System.Collections.Generic.Dictionary<int, HeaderInfo>(this._headers);
                this._headers.Clear();
                foreach (WorksheetItemPosition position in viewModel.ActualItemPositions)
                {
                    HeaderInfo existing;
                    if (dictionary.TryGetValue(position.Index, out existing))
                    {
                        this._headers.Add(position.Index, existing);
                        dictionary.Remove(position.Index);
                    }
                }
                // Visuals of removed headers are pooled and handed to new headers from the end of
                // the list. Going from indexes {3,4,5} to {4,5,6} keeps 4 and 5 and gives 3's
                // visual to 6, leaving nothing to remove.
                System.Collections.Generic.List<TVisual> list = dictionary.Values.Select<HeaderInfo, TVisual>(h => h.Visual).ToList<TVisual>();
                dictionary.Clear();
                int num = list.Count - 1;
                foreach (WorksheetItemPosition current in viewModel.ActualItemPositions)
                {
                    HeaderInfo local;
                    // A header is (re)initialized when it is new or when the sample was cleared.
                    // Clearing the sample is how font, text, zoom and resource changes reach every
                    // header.
                    if (!this._headers.TryGetValue(current.Index, out local) || (this._measureHeaderInfo == null))
                    {
                        if (local == null)
                        {
                            this._headers[current.Index] = local = this.CreateHeaderInfo();
                            if (num >= 0)
                            {
                                local.Visual = list[num];
                                list.RemoveAt(num--);
                            }
                            else
                            {
                                local.Visual = this.CreateVisual();
                            }
                        }
                        int num3 = current.Index;
                        // Cleared so Arrange records the state without initializing again.
                        local.IsVerified = false;
                        this.InitializeHeaderInfo(viewModel, local, num3, viewModel.GetHeaderText(num3));
                    }
                    if (isRowHeader)
                    {
                        // Header sizes are unzoomed, so they are scaled by the zoom level before
                        // the comparison.
                        double num4 = local.Width * zoomLevel;
                        if (num4 > size.Width)
                        {
                            size.Width = num4;
                        }
                    }
                    else if (!isRowHeader)
                    {
                        double num4 = local.Height * zoomLevel;
                        if (num4 > size.Height)
                        {
                            size.Height = num4;
                        }
                    }
                }
                // Pooled visuals that were not reused are removed.
                for (int num2 = 0, count = list.Count; num2 < count; num2++)
                {
                    this.RemoveVisual(list[num2]);
                }
            }
            // The sample keeps the strip at least as large as index 100's content, even when only
            // fewer or smaller headers are visible.
            if (this._measureHeaderInfo == null)
            {
                this._measureHeaderInfo = this.CreateHeaderInfo();
                this.InitializeHeaderInfo(viewModel, this._measureHeaderInfo, 0x64, viewModel.GetHeaderText(0x64));
            }
            if (isRowHeader)
            {
                double num5 = this._measureHeaderInfo.Width * zoomLevel;
                if (num5 > size.Width)
                {
                    size.Width = num5;
                }
            }
            else if (!isRowHeader)
            {
                double num6 = this._measureHeaderInfo.Height * zoomLevel;
                if (num6 > size.Height)
                {
                    size.Height = num6;
                }
            }
            // Adds padding of three pixel units and then one more on the cross axis. A sample
            // width of 20 at zoom 1.5 gives 30, and with PixelSizeX of 1 the result is 34.
            if (isRowHeader)
            {
                size.Width += 3.0 * viewModel.PixelSizeX;
            }
            else
            {
                size.Height += 3.0 * viewModel.PixelSizeY;
            }
            if (isRowHeader)
            {
                size.Width += viewModel.PixelSizeX;
            }
            else
            {
                size.Height += viewModel.PixelSizeY;
            }
            double width = 0.0;
            if (isRowHeader)
            {
                width = size.Width;
            }
            else if (!isRowHeader)
            {
                width = size.Height;
            }
            return size;
        }

        protected override void OnUnloadedOverride()
        {
            base.OnUnloadedOverride();
            if (base.ViewModel != null)
            {
                SpreadsheetUtilities.RemoveListener(base.ViewModel, this._listener);
            }
        }

        /// <summary>
        /// Sets two flags, one for layout (the header set or sizes may change) and one for render.
        /// Every case that requests layout also requests a repaint.
        /// </summary>
        private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            bool flag = false;
            bool flag2 = false;
            string str = property ?? "";
            switch (str)
            {
                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    // Position changes alter which headers exist. Selection-source changes only
                    // alter header state, so they only repaint.
                    if (sender == base.ViewModel.ActualItemPositions)
                    {
                        flag2 = flag = true;
                    }
                    else if (base.ViewModel.IsSelectedItemsSource(sender))
                    {
                        flag2 = true;
                    }
                    break;

                case "ZoomLevel":
                    if (sender != base.ViewModel)
                    {
                        break;
                    }
                    flag2 = flag = true;
                    // The strip's measured size is multiplied by zoom, so the surrounding
                    // spreadsheet area layout is invalidated as well.
                    this.InvalidateSpreadsheetAreaLayout();
                    // The sample is dropped only when the render cache asks for a remeasure after
                    // a zoom change, which forces every header to re-initialize.
                    if (base.ViewModel.SheetPaneOwner.RenderCache.ShouldRemeasureAfterZoomLevelChanged)
                    {
                        this._measureHeaderInfo = null;
                    }
                    break;

                case "HeaderFont":
                case "GetHeaderText":
                case "ResourceProvider":
                    if (sender == base.ViewModel)
                    {
                        // These changes can alter content size, so the sample is dropped to
                        // re-initialize every header on the next measure.
                        this._measureHeaderInfo = null;
                        flag2 = flag = true;
                    }
                    break;

                case "ActualItemPositions":
                    if (sender == base.ViewModel)
                    {
                        flag2 = flag = true;
                    }
                    break;

                case "HotTrackedIndex":
                case "SelectionMode":
                    if (sender == base.ViewModel)
                    {
                        flag2 = true;
                    }
                    break;

                case "ResourceVersion":
                    if (sender == base.ViewModel.ResourceProvider)
                    {
                        this._measureHeaderInfo = null;
                        flag2 = flag = true;
                    }
                    break;

                // Offset changes on ScrollInfo, and a null name mapped to "", only request a
                // repaint.
                case "":
                case "Offset":
                    if (sender == base.ViewModel.ScrollInfo)
                    {
                        flag2 = true;
                    }
                    break;
            }
            if (flag)
            {
                this.InvalidateHeaderLayout();
            }
            if (flag2)
            {
                this.InvalidateHeaderRender();
            }
        }

        /// <summary>
        /// The listener built in the constructor binds to this overload and passes the layer itself
        /// as panel.
        /// </summary>
        private void OnSubObjectPropertyChanged(SpreadsheetHeaderContentLayerBase<TVisual> panel, object sender, string property, object extraInfo)
        {
            panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        /// <summary>
        /// Nothing is drawn here. Header content shows through the per-header visuals that
        /// ArrangeOverride positions and clips.
        /// </summary>
        internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Portable.Rect renderRect, Portable.Point elementDpiOffset)
        {
        }

        protected abstract HeaderInfo CreateHeaderInfo();
        protected abstract TVisual CreateVisual();
        /// <summary>
        /// Picks the foreground resource for a header state and orientation. Unrecognized states
        /// fall back to the Normal resource.
        /// </summary>
        protected static SpreadsheetResourceId GetForegroundId(bool isRowHeader, SpreadsheetHeaderState state)
        {
            SpreadsheetResourceId id;
            switch (state)
            {
                case (SpreadsheetHeaderState.Normal):
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundNormal : SpreadsheetResourceId.ColumnHeaderForegroundNormal;
                    break;

                case (SpreadsheetHeaderState.IsSelected):
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundSelected : SpreadsheetResourceId.ColumnHeaderForegroundSelected;
                    break;

                case (SpreadsheetHeaderState.HasCellsWithSelection):
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundCorrelated : SpreadsheetResourceId.ColumnHeaderForegroundCorrelated;
                    break;

                case (SpreadsheetHeaderState.IsHotTracked):
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundHotTracked : SpreadsheetResourceId.ColumnHeaderForegroundHotTracked;
                    break;

                case (SpreadsheetHeaderState.IsHotTrackedSelected):
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundHotTrackedSelected : SpreadsheetResourceId.ColumnHeaderForegroundHotTrackedSelected;
                    break;

                default:
                    id = isRowHeader ? SpreadsheetResourceId.RowHeaderForegroundNormal : SpreadsheetResourceId.ColumnHeaderForegroundNormal;
                    break;
            }
            return id;
        }

        /// <summary>
        /// Measure and Arrange read header.Width and Height right after this call to size, center
        /// and clip the header.
        /// </summary>
        protected abstract void InitializeHeaderInfo(SpreadsheetScrollRegion scrollRegion, HeaderInfo header, int headerIndex, string headerText);
        protected abstract void InvalidateHeaderRender();
        protected abstract void InvalidateHeaderLayout();
        protected abstract void InvalidateSpreadsheetAreaLayout();
        protected abstract void RemoveAllVisuals();
        protected abstract void RemoveVisual(TVisual visual);

        internal override SpreadsheetRenderCache RenderCache
        {
            get
            {
                return base.ViewModel.SheetPaneOwner.RenderCache;
            }
        }
        /// <summary>
        /// Per-header bookkeeping: the content size in unzoomed units, the visual that shows it,
        /// and the state it was last initialized or placed with.
        /// </summary>
        internal abstract class HeaderInfo
        {
            internal Double Height;
            /// <summary>
            /// True once Arrange has placed the header. Measure clears it whenever it
            /// re-initializes the header.
            /// </summary>
            internal Boolean IsVerified;
            internal SpreadsheetHeaderState State;
            internal TVisual Visual;
            internal Double Width;

            protected HeaderInfo()
            {
            }

            internal abstract void InitializeClip(double x, double y, double width, double height);

            internal abstract void RemoveClip();
            internal abstract void SetOffset(double x, double y);
        }
    }
}
