/*
 * Draws the gridlines of a row or column header strip. There is one line at each item boundary, a
 * doubled line where a neighbouring item is hidden, and a closing line along the bottom (column
 * headers) or the right edge (row headers). Each boundary's line color is chosen from the header
 * states of the items on both sides, so selection and hot tracking show in the borders. A listener
 * attached at construction and removed on unload repaints when positions, selection, neighbouring
 * visibility, scrolling or resources change.
 */
namespace Infragistics.Controls.Grids.Core
{
    using Infragistics;
    using Infragistics.Collections;
    using Infragistics.Controls;
    using Infragistics.Controls.Grids;
    using Infragistics.Controls.Primitives;
    using Infragistics.Documents.Excel;
    using Infragistics.Win;
    using System;
    using System.Runtime.CompilerServices;

    internal class SpreadsheetHeaderGridlineLayer : SpreadsheetRendererElementLayer<SpreadsheetScrollRegion>
    {
        /// <summary>
        /// Attached to the region in the constructor and detached in OnUnloadedOverride.
        /// </summary>
        private IPropertyChangeListener _listener;

        public SpreadsheetHeaderGridlineLayer(SpreadsheetScrollRegion pane, IRendererElementLayerView<SpreadsheetScrollRegion, ISpreadsheetGraphics> view) : base(pane, view, PredefinedSpreadsheetLayers.Gridlines)
        {
            this._listener = new PropertyChangeListener<SpreadsheetHeaderGridlineLayer>(this, new Action<SpreadsheetHeaderGridlineLayer, object, string, object>(SpreadsheetHeaderGridlineLayer.OnSubObjectPropertyChanged), false);
            SpreadsheetUtilities.AddListener(pane, this._listener, true);
        }

        internal override RenderLayerType LayerType
        {
            get
            {
                return RenderLayerType.Borders;
            }
        }

        protected override void OnUnloadedOverride()
        {
            base.OnUnloadedOverride();
            if (base.ViewModel != null)
            {
                SpreadsheetUtilities.RemoveListener(base.ViewModel, this._listener);
            }
        }

        internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Portable.Rect renderRect, Portable.Point elementDpiOffset)
        {
            SpreadsheetScrollRegion viewModel = base.ViewModel;
            // Boundary positions. Every boundary gets a line, while colors are chosen from one
            // fewer entries of actualItemPositions.
            double[] relativeItemPositions = viewModel.GetRelativeItemPositions(true, true);
            int length = relativeItemPositions.Length;
            bool isRowHeader = viewModel.IsRowHeader;
            ISpreadsheetResourceProvider resourceProvider = viewModel.ResourceProvider;
            SpreadsheetRenderCache renderCache = viewModel.SheetPaneOwner.RenderCache;
            double pixelSizeX = viewModel.PixelSizeX;
            CellBorderPen pen = CellBorderPen.Thin;
            SpreadsheetResourceId normalId = isRowHeader ? SpreadsheetResourceId.RowHeaderGridline : SpreadsheetResourceId.ColumnHeaderGridline;
            SpreadsheetResourceId correlatedId = isRowHeader ? SpreadsheetResourceId.RowHeaderGridlineCorrelated : SpreadsheetResourceId.ColumnHeaderGridlineCorrelated;
            SpreadsheetResourceId selectedId = isRowHeader ? SpreadsheetResourceId.RowHeaderGridlineSelected : SpreadsheetResourceId.ColumnHeaderGridlineSelected;
            SpreadsheetResourceId hotTrackedId = isRowHeader ? SpreadsheetResourceId.RowHeaderGridlineHotTracked : SpreadsheetResourceId.ColumnHeaderGridlineHotTracked;
            int? hotTrackedIndex = viewModel.HotTrackedIndex;
            // Half of this thickness offsets every line coordinate after snapping.
            double penThickness = SpreadsheetUtilities.GetPenThickness(CellBorderPen.Thin, viewModel.PixelSizeX);
            if (length > 0)
            {
                double dpiOffset = penThickness / 2.0;
                bool flag2 = !viewModel.IsRowHeader;
                bool flag3 = viewModel.HasAnyVisibleSelection();
                ObservableCollectionExtended<WorksheetItemPosition> actualItemPositions = viewModel.ActualItemPositions;
                int count = actualItemPositions.Count;
                double left = elementDpiOffset.X;
                double top = elementDpiOffset.Y;
                double logicalToDevicePixelFactor = dpi.LogicalToDevicePixelFactor;
                // Gap on each side of a boundary used to draw the doubled line at a hidden item.
                double num6 = logicalToDevicePixelFactor * 2.0;
                SpreadsheetResourceId[] idArray = new SpreadsheetResourceId[length];
                // Holds the previous item's state. Starting at Normal means the first boundary
                // depends on the first item alone.
                SpreadsheetHeaderState normal = SpreadsheetHeaderState.Normal;
                for (int i = 0; i < (length - 1); i++)
                {
                    SpreadsheetHeaderState state3;
                    SpreadsheetResourceId id2;
                    // Boundary i takes whichever of item i's state and the previous item's state
                    // has the larger enum value.
                    SpreadsheetHeaderState headerState = viewModel.GetHeaderState(actualItemPositions[i].Index);
                    if (headerState < normal)
                    {
                        state3 = normal;
                    }
                    else
                    {
                        state3 = headerState;
                    }
                    switch (state3)
                    {
                        case SpreadsheetHeaderState.HasCellsWithSelection:
                            id2 = correlatedId;
                            break;

                        case SpreadsheetHeaderState.IsSelected:
                            id2 = selectedId;
                            break;

                        case SpreadsheetHeaderState.IsHotTracked:
                        // Both hot-tracked states share one gridline resource.
                        case SpreadsheetHeaderState.IsHotTrackedSelected:
                            id2 = hotTrackedId;
                            break;

                        default:
                            id2 = normalId;
                            break;
                    }
                    idArray[i] = id2;
                    // The raw state is carried forward, not the combined one, so each boundary
                    // reflects only its two adjacent items.
                    normal = headerState;
                }
                // The trailing boundary has no item after it, so it reuses the color of the
                // boundary before it.
                if (length > 1)
                {
                    idArray[length - 1] = idArray[length - 2];
                }
                // Column headers get vertical lines at each boundary, spanning the strip's height.
                if (flag2)
                {
                    // Subtracting num7 and num8 after snapping adds back the element offset and
                    // removes half the pen thickness.
                    double num7 = dpiOffset - left;
                    double num8 = -top;
                    double num9 = renderRect.Y - num8;
                    double num10 = dpi.SnapUp(renderRect.Bottom - dpiOffset) - num8;
                    // Boundaries are shifted by one unit, the same shift the content layer applies
                    // in ArrangeOverride.
                    double num11 = 1.0;
                    for (int j = 0; j < length; j++)
                    {
                        double num12;
                        // The line is doubled when the item before boundary j is hidden, or, at j
                        // equal to the item count, when the item after the last one is hidden.
                        // With a factor of 1 and a boundary at 50 in a rect at x 0, lines snap
                        // from 49 and 53 (before offsets) instead of one line at 51.
                        if (((j < count) && viewModel.IsPreviousItemHidden(j, true)) || ((j == count) && viewModel.IsNextItemHidden(j - 1, true)))
                        {
                            num12 = dpi.SnapUp(((renderRect.X + num11) + relativeItemPositions[j]) - num6) - num7;
                            g.DrawLine(pen, idArray[j], pixelSizeX, num12, num9, num12, num10);
                            num12 = dpi.SnapUp(((renderRect.X + num11) + relativeItemPositions[j]) + num6) - num7;
                        }
                        else
                        {
                            num12 = dpi.SnapUp((renderRect.X + num11) + relativeItemPositions[j]) - num7;
                        }
                        g.DrawLine(pen, idArray[j], pixelSizeX, num12, num9, num12, num10);
                    }
                    // Closing horizontal line along the bottom, from the rect's left edge to the
                    // last boundary, always in the normal color.
                    double num13 = dpi.SnapUp(renderRect.Bottom) - (dpiOffset - top);
                    g.DrawLine(pen, normalId, pixelSizeX, dpi.SnapUp(renderRect.X) - (dpiOffset - left), num13, ((dpi.SnapUp(renderRect.X + relativeItemPositions[length - 1]) - left) + dpiOffset), num13);
                }
                else
                {
                    // Row headers use the same scheme transposed, with horizontal lines across the
                    // strip's width.
                    double x = -left;
                    double num14 = dpiOffset - top;
                    double num15 = renderRect.X - x;
                    double num16 = dpi.SnapUp(renderRect.Right - dpiOffset) - x;
                    double num17 = 1.0;
                    for (int k = 0; k < length; k++)
                    {
                        double num18;
                        if (((k < count) && viewModel.IsPreviousItemHidden(k, true)) || ((k == count) && viewModel.IsNextItemHidden(k - 1, true)))
                        {
                            num18 = dpi.SnapUp(((renderRect.Y + num17) + relativeItemPositions[k]) - num6) - num14;
                            g.DrawLine(pen, idArray[k], pixelSizeX, num15, num18, num16, num18);
                            num18 = dpi.SnapUp(((renderRect.Y + num17) + relativeItemPositions[k]) + num6) - num14;
                        }
                        else
                        {
                            num18 = dpi.SnapUp((renderRect.Y + num17) + relativeItemPositions[k]) - num14;
                        }
                        g.DrawLine(pen, idArray[k], pixelSizeX, num15, num18, num16, num18);
                    }
                    // Closing vertical line on the right edge, running down to the last boundary.
                    double num19 = dpi.Snap(renderRect.Right) - (dpiOffset - left);
                    g.DrawLine(pen, normalId, pixelSizeX, num19, dpi.SnapUp(renderRect.Y) - (dpiOffset - top), num19, (dpi.SnapUp(renderRect.Y + relativeItemPositions[length - 1]) - top) + dpiOffset);
                }
            }
        }

        /// <summary>
        /// Any matching name from its expected sender requests a repaint. Unlike the other header
        /// listeners, a null name mapped to "" matches no case here.
        /// </summary>
        private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            bool flag = false;
            string str = property ?? "";
            switch (str)
            {
                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    if ((sender == base.ViewModel.ActualItemPositions) || base.ViewModel.IsSelectedItemsSource(sender))
                    {
                        flag = true;
                    }
                    break;

                case "Offset":
                    if (sender == base.ViewModel.ScrollInfo)
                    {
                        flag = true;
                    }
                    break;

                case "PreviousVisibleItemIndex":
                case "NextVisibleItemIndex":
                case "HotTrackedIndex":
                case "ActualItemPositions":
                case "SelectionMode":
                case "ResourceProvider":
                    if (sender == base.ViewModel)
                    {
                        flag = true;
                    }
                    break;

                case "ResourceVersion":
                    if (sender == base.ViewModel.ResourceProvider)
                    {
                        flag = true;
                    }
                    break;
            }
            if (flag)
            {
                this.InvalidateRender();
            }
        }

        /// <summary>
        /// Static entry point that the constructor's listener calls, passing this layer as panel.
        /// </summary>
        private static void OnSubObjectPropertyChanged(SpreadsheetHeaderGridlineLayer panel, object sender, string property, object extraInfo)
        {
            panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }

        internal override SpreadsheetRenderCache RenderCache
        {
            get
            {
                return base.ViewModel.SheetPaneOwner.RenderCache;
            }
        }
    }
}
