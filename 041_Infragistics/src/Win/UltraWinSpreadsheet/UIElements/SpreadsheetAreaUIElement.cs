/*
 * Hosts the spreadsheet's cell area in the WinForms UIElement tree and hands all of its layout to
 * a nested subclass of the shared Core SpreadsheetAreaLayoutManager. The Core manager calls back
 * into that subclass to create, remove, measure and arrange the platform elements: pane and header
 * layer containers, scroll bars, splitters, the tab area, the in-place editor and the input
 * message. Each element is kept with a z-index. On every PositionChildElements pass, the element
 * gives the manager the spreadsheet and pixel converter and runs Measure and then Arrange on its
 * inside-border size. It then rebuilds its own children from the manager's z-sorted list. Mouse
 * drags start in the manager's StartDragOverride, which captures the mouse and sets
 * IsDragInProgress. While the flag is set, mouse moves and mouse-ups on this element are forwarded
 * back to the manager.
 */
#region Using directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Grids.Core;
using Infragistics.Win.UltraWinScrollBar;

#endregion Using directives

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    /// <summary>
    /// Rects that the Core layout produces are relative to this element's top-left corner and are
    /// turned into absolute rects before they are assigned to child elements.
    /// </summary>
    public class SpreadsheetAreaUIElement : UIElement
    {
        #region Private Members

        /// <summary>
        /// Created once in the constructor and kept for the element's lifetime; it owns the ordered
        /// element list that PositionChildElements copies into ChildElements.
        /// </summary>
        private readonly WfSpreadsheetAreaLayoutManager _layoutManager;
        /// <summary>
        /// Set to true only after StartDragOverride has obtained mouse capture, and cleared by
        /// CancelElementDragOverride; while true, OnMouseMove and OnMouseUp forward to the layout
        /// manager.
        /// </summary>
        private bool isDragInProgress;

        /// <summary>
        /// When a tab item area exists, twice this padding is added to the preferred horizontal
        /// scroll bar height and then taken back when the bar is arranged.
        /// </summary>
        private const int HorizontalScrollBarPadding = 5;

        #endregion Private Members

        #region Ctor et. al.

        public SpreadsheetAreaUIElement(UltraSpreadsheetUIElement ultraSpreadsheetUIElement)
            : base(ultraSpreadsheetUIElement)
        {
            // The manager keeps a back reference to this element for its origin, its control and
            // mouse capture.
            _layoutManager = new WfSpreadsheetAreaLayoutManager(this);
            // The Spreadsheet property casts PrimaryContext back, so this assignment is what makes
            // that property non-null.
            PrimaryContext = ultraSpreadsheetUIElement.Spreadsheet;
        }

        #endregion //Ctor et. al.

        #region Properties

        /// <summary>
        /// Private, so only the nested layout manager's drag overrides can change it.
        /// </summary>
        private bool IsDragInProgress
        {
            get
            {
                return this.isDragInProgress;
            }
            set
            {
                if (this.isDragInProgress == value)
                    return;
                this.isDragInProgress = value;
            }
        }

        /// <summary>
        /// Exposed as the Core base type, so callers reach only the shared layout API and not the
        /// WinForms callbacks.
        /// </summary>
        internal Infragistics.Controls.Grids.Core.SpreadsheetAreaLayoutManager LayoutManager
        {
            get
            {
                return this._layoutManager;
            }
        }

        /// <summary>
        /// Returns null when no in-place editor has been created.
        /// </summary>
        internal EmbeddableUIElementBase GetCellEditorElement()
        {
            return _layoutManager.GetCellEditorElement();
        }

        internal PointF GetRelativePoint(System.Windows.Forms.MouseEventArgs e)
        {
            // Subtracts this element's top-left from the mouse position; e.g. element at (10,20)
            // and mouse at (15,30) gives (5,10), the element-relative space the manager works in.
            return new PointF(e.X - Rect.Left, e.Y - Rect.Top);
        }

        internal ScrollBarUIElement GetScrollBar(ScrollInfo scrollRegionInfo)
        {
            // Returns the scroll bar whose Tag was set to this scroll info by InitializeScrollBar,
            // or null if none matches.
            return _layoutManager.GetScrollBar(scrollRegionInfo);
        }

        /// <summary>
        /// Returns the UltraSpreadheet that owns the element.
        /// </summary>
        /// <value>The UltraSpreadheet that owns the element.</value>
        public UltraSpreadsheet Spreadsheet
        {
            get
            {
                return (UltraSpreadsheet)this.PrimaryContext;
            }
        }

        /// <summary>
        /// Returns true if the element can cancel its mouse capture when the escape key is pressed.
        /// </summary>
        public override bool CancelCaptureOnEscape
        {
            get
            {
                // Returning false keeps the framework from dropping capture on Escape; ending a
                // drag is left to the manager's drag handling and OnCaptureAborted.
                return false;
            }
        }

        /// <summary>
        /// Returns true if the element is clipped to its bounds.
        /// </summary>
        protected override bool ClipSelf
        {
            get
            {
                // Clipping keeps children that are arranged partly outside this element from
                // drawing past its bounds.
                return true;
            }
        }

        #endregion //Properties

        #region Methods

        /// <summary>
        /// Initializes the element's appearance properties.
        /// </summary>
        protected override void InitAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags requestedProps)
        {
            // Set background to white, if it wasn't explicitly set
            //
            if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) &&
                (requestedProps & AppearancePropFlags.BackColor) != 0)
            {
                // White is applied only when the caller asked for BackColor and nothing has
                // resolved it yet.
                appearance.BackColor = Color.White;
                // Clearing the bit marks BackColor as resolved, so the base call below does not
                // resolve it again over the white.
                requestedProps &= ~AppearancePropFlags.BackColor;
            }

            // Let the base object set the remaining properties
            base.InitAppearance(ref appearance, ref requestedProps);
        }

        
        /// <summary>
        /// Positions the element's child elements.
        /// </summary>
        protected override void PositionChildElements()
        {
            // The old collection is detached so that the children added below start from an empty
            // set and do not append to the previous layout's children; the elements themselves are
            // not disposed here, since the manager disposes them in RemoveElement.
            var ejectUIElementCollection = this.childElementsCollection;
            this.childElementsCollection = null;

            var spreadsheet = Spreadsheet;
            // Without a spreadsheet, the early return leaves this element with no children at all.
            if (spreadsheet == null)
            {
                return;
            }

            // Layout uses the area inside the borders, so children never cover the border;
            // ToPortable converts the size to the Core Size type.
            var insideRect = this.RectInsideBorders;
            var availableWfSize = insideRect.Size;
            var availableSize = availableWfSize.ToPortable();

            // Both are assigned on every pass before Measure, so the manager always measures
            // against the current implementation and its pixel converter.
            _layoutManager.Spreadsheet = spreadsheet.Implementation;
            _layoutManager.PixelConverter = spreadsheet.Implementation.PixelConverter;
            // Measure must run before Arrange, and both get the same size. The manager's Create,
            // Remove and Arrange callbacks fire during these calls, and its _isInMeasureOrArrange
            // flag stops them from dirtying this element again.
            _layoutManager.Measure(availableSize);
            _layoutManager.Arrange(availableSize);

            // Enumerating ChildElements sorts the manager's list by z-index if it changed, so
            // children are added here in ascending z-index order.
            foreach (var child in _layoutManager.ChildElements)
            {
                this.ChildElements.Add(child);
            }
        }

        /// <summary>
        /// Invoked when the mouse capture held by the element has been forcibly terminated by the framework.
        /// </summary>
        protected internal override void OnCaptureAborted()
        {
            // The aborted capture is passed to the manager's drag cancel path before the base
            // handling runs.
            _layoutManager.CancelElementDragInternal();

            base.OnCaptureAborted();
        }

        #region Handle mouse events

        /// <summary>
        /// Called when the mouse has been moved.
        /// </summary>
        protected internal override void OnMouseMove(System.Windows.Forms.MouseEventArgs e)
        {
            // Moves are forwarded only during a drag the manager started; otherwise only the base
            // handling runs.
            if (this.IsDragInProgress)
            {
                // The manager works in coordinates relative to this element, so the mouse position
                // is converted first.
                PointF relativePoint = this.GetRelativePoint(e);
                _layoutManager.OnElementDragMouseMoveInternal(relativePoint);
            }

            base.OnMouseMove(e);
        }

        /// <summary>
        /// Called when a mouse button has been released.
        /// </summary>
        /// <returns>True if the mouse capture was released by this call.</returns>
        protected internal override bool OnMouseUp(System.Windows.Forms.MouseEventArgs e)
        {
            // Only the drag end is forwarded here; whether capture is released is reported by the
            // base call's return value.
            if (this.IsDragInProgress)
                _layoutManager.OnElementDragMouseUpInternal();

            return base.OnMouseUp(e);
        }

        #endregion Handle mouse events

        #endregion //Methods

        #region WfSpreadsheetAreaLayoutManager

        /// <summary>
        /// Bridges the platform-neutral layout to WinForms elements. Each Create override builds an
        /// element and registers it through AddElement with a z-index. Each Remove override goes
        /// through RemoveElement, which unregisters and disposes the element. Each Arrange override
        /// maps an element-relative rect to an absolute one through SetRelativeRect. Most Measure
        /// overrides are empty because sizes come from the preferred-size properties and are
        /// applied at arrange time.
        /// </summary>
        private class WfSpreadsheetAreaLayoutManager : Infragistics.Controls.Grids.Core.SpreadsheetAreaLayoutManager
        {
            #region Private Members

            /// <summary>
            /// Owning element; its Rect is the origin for every relative rect and point conversion
            /// in this class.
            /// </summary>
            private readonly SpreadsheetAreaUIElement _element;
            /// <summary>
            /// Set by every AddElement and cleared when ChildElements sorts the list; removals
            /// leave it alone because removing an item does not break the order of the rest.
            /// </summary>
            private bool _isChildElementOrderDirty;
            /// <summary>
            /// Registered elements in insertion order, sorted by z-index only when read. List.Sort
            /// is not stable, so elements sharing a z-index have no guaranteed relative order.
            /// </summary>
            private List<OrderedElement> _childElements;
            /// <summary>
            /// Keyed by the adapter handed to the Core layout, which later identifies a scroll bar
            /// only by that adapter.
            /// </summary>
            private Dictionary<IPlatformScrollBarAdapter, ScrollBarCache> _scrollBars;
            /// <summary>
            /// True while inside this manager's Measure or Arrange; the Invalidate overrides check
            /// it so that callbacks made during layout do not dirty the owning element again.
            /// </summary>
            private bool _isInMeasureOrArrange;

            /// <summary>
            /// Each of these element fields is null until its Create override runs and is set back
            /// to null by its Remove override.
            /// </summary>
            private TabAreaUIElement tabAreaUIElement;
            private SelectAllButtonUIElement selectAllButtonUIElement;
            private RowColSplitterUIElement rowSplitterUIElement;
            private RowColSplitterUIElement colSplitterUIElement;
            private SplitterPreviewUIElement rowSplitterPreviewUIElement;
            private SplitterPreviewUIElement colSplitterPreviewUIElement;
            private RowColSplitterIntersectionUIElement rowColSplitterIntersectionUIElement;
            private TabAreaSplitterUIElement tabAreaSplitterUIElement;
            private TabAreaBackgroundUIElement tabAreaBackgroundUIElement;
            private TabAreaBorderUIElement tabAreaBorderUIElement;
            private InputMessageUIElement inputMessageUIElement;

            private InPlaceEditorBackgroundUIElement inPlaceEditorBackgroundUIElement;
            private InPlaceEditorContainerUIElement inPlaceEditorContainerUIElement;
            /// <summary>
            /// Unzoomed size from MeasureInPlaceEditor; GetPreferredInPlaceEditorHeight reads its
            /// width back.
            /// </summary>
            private SizeF inPlaceEditorSize;

            #endregion Private Members

            #region ctor

            internal WfSpreadsheetAreaLayoutManager(SpreadsheetAreaUIElement element)
            {
                _element = element;
                _childElements = new List<OrderedElement>();
                _scrollBars = new Dictionary<IPlatformScrollBarAdapter, ScrollBarCache>();
            }

            #endregion ctor

            #region Base overrides >> In Place Editing

            protected override void CreateInPlaceEditor()
            {
                inPlaceEditorContainerUIElement = new InPlaceEditorContainerUIElement(_element);
                AddElement(inPlaceEditorContainerUIElement, base.ZIndex_InPlaceEditor);
            }

            protected override void RemoveInPlaceEditor()
            {
                RemoveElement(inPlaceEditorContainerUIElement);
                inPlaceEditorContainerUIElement.Dispose();
                inPlaceEditorContainerUIElement = null;
            }

            protected override void MeasureInPlaceEditor(Infragistics.Portable.Size size)
            {
                // Only stored here; the element is sized at arrange time, and the width feeds the
                // preferred-height calculation.
                this.inPlaceEditorSize = new SizeF((float)size.Width, (float)size.Height);
            }

            protected override void ArrangeInPlaceEditor(Infragistics.Portable.Rect rect, Infragistics.Portable.Rect paneAreaClipRect)
            {
                double zoomLevel = this.ZoomLevel;

                // Only width and height are scaled by zoom, not the position; e.g. a 100x20 rect
                // at zoom 1.5 becomes 150x30 at the same X and Y.
                Infragistics.Portable.Rect scaledRect = rect.Copy();
                scaledRect.Width *= zoomLevel;
                scaledRect.Height *= zoomLevel;

                SetRelativeRect(inPlaceEditorContainerUIElement, scaledRect);

                // After SetRelativeRect this is the editor's absolute rect, so it can be compared
                // with the absolute clip rect.
                Rectangle rcEditor = inPlaceEditorContainerUIElement.Rect;

                Rectangle rcClip = SpreadsheetUtilities.GetAbsoluteRect(_element, paneAreaClipRect);
                // Rectangle.Intersect returns an empty rectangle when the two do not overlap, so a
                // fully scrolled-out editor is clipped to nothing.
                Rectangle rcIntersection = Rectangle.Intersect(rcEditor, rcClip);

                // If the editor extends past the pane area, the clip region is set to the visible
                // part. The full rect is recorded through SetEditorRect before Rect is shrunk,
                // because that call reads Rect. E.g. editor (0,0,200,30) with clip (0,0,150,100)
                // keeps a 200-wide editor rect but gets a 150-wide element Rect.
                if (rcIntersection != rcEditor)
                {
                    inPlaceEditorContainerUIElement.SetClipRegionRect(rcIntersection);
                    inPlaceEditorContainerUIElement.SetEditorRect(inPlaceEditorContainerUIElement.Rect);
                    inPlaceEditorContainerUIElement.Rect = rcIntersection;
                }
                else
                {
                    // When the editor fits, any clip and editor rect left from an earlier clipped
                    // arrange are cleared.
                    inPlaceEditorContainerUIElement.ClearClipRegionRect();
                    inPlaceEditorContainerUIElement.ClearEditorRect();
                }
            }

            protected override double GetPreferredInPlaceEditorHeight()
            {
                // The element is asked at the zoomed pixel width, and its answer is converted back
                // to unzoomed units with rounding up. E.g. width 100 at zoom 1.25 asks at 125; a
                // height of 41 returns ceil(32.8) = 33.
                double spreadsheetZoom = this.ZoomLevel;

                float width = inPlaceEditorSize.Width;
                int scaledWidth = (int)Math.Ceiling(width * spreadsheetZoom);
                int scaledPreferredfHeight = inPlaceEditorContainerUIElement.GetPreferredInPlaceEditorHeight(scaledWidth);

                return Math.Ceiling(scaledPreferredfHeight / spreadsheetZoom);
            }

            protected override void CreateInPlaceEditorBackground()
            {
                inPlaceEditorBackgroundUIElement = new InPlaceEditorBackgroundUIElement(_element);
                AddElement(inPlaceEditorBackgroundUIElement, base.ZIndex_InPlaceEditorBackground);
            }

            protected override void RemoveInPlaceEditorBackground()
            {
                RemoveElement(inPlaceEditorBackgroundUIElement);
                inPlaceEditorBackgroundUIElement.Dispose();
                inPlaceEditorBackgroundUIElement = null;
            }

            protected override void MeasureInPlaceEditorBackground(Infragistics.Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void ArrangeInPlaceEditorBackground(Infragistics.Portable.Rect backgroundRect, Infragistics.Portable.Rect paneAreaClipRect)
            {
                // Unlike the editor, the background rect is not scaled by zoom, and its Rect is
                // never shrunk; only a clip region is applied.
                SetRelativeRect(inPlaceEditorBackgroundUIElement, backgroundRect);

                Rectangle rcElementRect = inPlaceEditorBackgroundUIElement.Rect;

                Rectangle rcClip = SpreadsheetUtilities.GetAbsoluteRect(_element, paneAreaClipRect);
                Rectangle rcIntersection = Rectangle.Intersect(rcElementRect, rcClip);

                // The clip region is set only when the background crosses the pane clip; otherwise
                // a region left from an earlier arrange is cleared.
                if (rcIntersection != rcElementRect)
                    inPlaceEditorBackgroundUIElement.SetClipRegionRect(rcIntersection);
                else
                    inPlaceEditorBackgroundUIElement.ClearClipRegionRect();
            }

            #endregion

            #region Input Message

            protected override void CreateInputMessageControl()
            {
                inputMessageUIElement = new InputMessageUIElement(_element);
                AddElement(inputMessageUIElement, base.ZIndex_InputMessage);
            }

            protected override void RemoveInputMessageControl()
            {
                RemoveElement(inputMessageUIElement);
                inputMessageUIElement = null;
            }

            /// <summary>
            /// Position and size come entirely from the Core layout, which sizes the element from
            /// the preferred width and height below.
            /// </summary>
            protected override void ArrangeInputMessageControl(Infragistics.Portable.Rect rect)
            {
                SetRelativeRect(inputMessageUIElement, rect);
            }

            protected override void MeasureInputMessageControl(Infragistics.Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void HideInputMessageControl()
            {
                // Hide happens as a result of Measure... only Arrange cares about this
            }

            protected override void ShowInputMessageControl(string message, string title)
            {
                // Loads the text into the existing element; the element is created and positioned
                // by the other input-message overrides.
                this.inputMessageUIElement.InitializeMessage(title, message);
            }

            protected override double PreferredInputMessageControlWidth
            {
                get
                {
                    // The Measure method doesn't require additional zoom handling,
                    // as the element will up-res its height based on the width.
                    //
                    return inputMessageUIElement.GetIdealSize().Width;
                }
            }

            protected override double PreferredInputMessageControlHeight
            {
                get
                {
                    // The Measure method doesn't require additional zoom handling,
                    // as the element will up-res its height based on the width.
                    //
                    return inputMessageUIElement.GetIdealSize().Height;
                }
            }

            #endregion

            #region Layer Containers

            protected override Portable.Rect GetRelativeLayerBounds<T>(IElementLayerContainer layer)
            {
                // Turns the layer container's absolute rect into one relative to this element;
                // e.g. a container at (110,60) with the element at (10,20) gives (100,40).
                Rectangle bounds = layer.ToView().Rect;
                bounds.Offset(-_element.Rect.X, -_element.Rect.Y);
                return bounds.ToPortable();
            }

            protected override IElementLayerContainer CreateHeaderLayerContainer(Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion scrollRegion)
            {
                // Header layers are stacked in the order added (background, gridlines, content,
                // selection), and each gets its own view instance.
                var container = new SpreadsheetScrollRegionUIElement(_element, scrollRegion);
                AddLayer(container, new SpreadsheetHeaderBackgroundLayer(scrollRegion, new SpreadsheetElementLayerView<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion>()));
                AddLayer(container, new SpreadsheetHeaderGridlineLayer(scrollRegion, new SpreadsheetElementLayerView<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion>()));
                AddLayer(container, new SpreadsheetHeaderContentLayer(scrollRegion, new SpreadsheetElementLayerView<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion>()));
                AddLayer(container, new SpreadsheetHeaderSelectionLayer(scrollRegion, new SpreadsheetElementLayerView<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion>()));
                
                // Header containers use z-index 200, above the pane containers at -1 and the
                // select-all button at 100.
                AddElement(container, 200);
                return container;
            }

            private void AddLayer<T>(ElementLayerContainer<T> container, ElementLayer<T> layer) where T : class
            {
                // The view the layer was constructed with is attached to it before the layer joins
                // the container.
                var layerView = layer.View;
                layerView.Attach(layer);
                container.AddChild(layer);
            }

            protected override IElementLayerContainer CreatePaneLayerContainer(SpreadsheetPane pane)
            {
                // Pane layers are added bottom to top, from background through cell values,
                // borders, buttons, selection and shapes to the interaction overlay.
                var container = new SpreadsheetPaneUIElement(_element, pane);
                AddLayer(container, new SpreadsheetPaneBackgroundLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneCellBackgroundLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneGridlineLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneCellValueLayer(pane)); // don't specify a view as this layer only contains child layer instances
                AddLayer(container, new SpreadsheetPaneCellBorderLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneButtonLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneSelectionLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneShapeLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneInvalidDataLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                AddLayer(container, new SpreadsheetPaneInteractionOverlayLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
                
                // The lowest literal z-index in this class, so pane containers sort before the
                // header containers, the select-all button and the tab area elements.
                AddElement(container, -1);

                return container;
            }

            protected override void OnLayerContainerRemoved<T>(IElementLayerContainer layer)
            {
                // The container's UI element is the view whose children hold the layer views.
                var uiElement = layer.ToView();

                // translate children to array to prevent collection accessed during enumeration exception          
                var children = uiElement.ChildElements.OfType<UIElement>().ToArray();
                foreach (var child in children)
                {
                    // Children without a layer view, or whose view has no layer, are skipped.
                    var layerView = PlfElementLayerView<T>.GetLayerView(child);
                    if (layerView != null && layerView.Layer != null)
                    {
                        ((ElementLayerContainer<T>)layer).RemoveChild((ElementLayer<T>)layerView.Layer);

                        layerView.Layer.Dispose();
                        layerView.Detach(layerView.Layer);
                    }
                }

                // Finally the container element itself is unregistered and disposed.
                RemoveElement(uiElement);
            }

            protected override void MeasureLayerContainer<T>(IElementLayerContainer layer, Portable.Size size)
            {
                var layerContainer = (ElementLayerContainer<T>)layer;
                // Measuring is delegated to the container with the size as given, without zoom
                // adjustment.
                layerContainer.Measure(size);
            }

            protected override void ArrangeLayerContainer<T>(IElementLayerContainer layer, Portable.Rect rect)
            {
                var container = layer.ToView();
                // Arranging only positions the container's view element.
                SetRelativeRect(container, rect);
            }

            #endregion //Layer Containers

            #region ScrollBars

            protected override IPlatformScrollBarAdapter CreateScrollBar(ScrollInfoOrientation orientation)
            {
                // Appearances and scroll bar look come from the owning control, so every scroll
                // bar shares them.
                var ultraSpreadsheet = _element.Control as UltraSpreadsheet;

                // The Core orientation is mapped onto the WinForms Orientation enum.
                var info = new ScrollBarInfo(
                    ultraSpreadsheet,
                    orientation == ScrollInfoOrientation.Horizontal ? System.Windows.Forms.Orientation.Horizontal : System.Windows.Forms.Orientation.Vertical,
                    ultraSpreadsheet.Appearances);
                info.ScrollBarLook = ultraSpreadsheet.ScrollBarLook;

                var element = new ScrollBarUIElement(
                    _element, info);

                // The cache builds the adapter from the same info, so the adapter, info and
                // element stay tied together for the scroll bar's lifetime.
                var scrollBar = new ScrollBarCache(info, element);
                _scrollBars[scrollBar.Adapter] = scrollBar;

                AddElement(element, ZIndex_ScrollBars);
                // The returned adapter is the only key the Core layout uses to refer to this
                // scroll bar later.
                return scrollBar.Adapter;
            }

            protected override void RemoveScrollBar(IPlatformScrollBarAdapter scrollBar)
            {
                // The Dictionary indexer throws KeyNotFoundException for an adapter that this
                // class did not create.
                var cache = _scrollBars[scrollBar];
                _scrollBars.Remove(scrollBar);
                RemoveElement(cache.Element);
            }

            protected override void InitializeScrollBar(IPlatformScrollBarAdapter scrollBar, SpreadsheetScrollInfo scrollInfo)
            {
                var element = _scrollBars[scrollBar].Info;
                // A scroll bar is enabled only while it has scroll info. The info is kept in Tag,
                // where GetScrollBar matches it by reference.
                element.Enabled = scrollInfo != null;
                element.Tag = scrollInfo;
            }

            protected override void ArrangeScrollBar(IPlatformScrollBarAdapter scrollBar, Infragistics.Portable.Rect rect)
            {
                // A separate rect is built so the padding adjustments below do not alter the rect
                // passed in.
                var elementRect = new Infragistics.Portable.Rect(rect.Left, rect.Top, rect.Width, rect.Height);

                var element = _scrollBars[scrollBar].Element;
                // Only a horizontal bar with a tab item area is inset, which takes back the
                // padding that GetPreferredScrollBarHeight reserved.
                if (element.Orientation == System.Windows.Forms.Orientation.Horizontal && HasTabItemArea)
                {
                    elementRect.Top += SpreadsheetAreaUIElement.HorizontalScrollBarPadding;
                    elementRect.Bottom -= SpreadsheetAreaUIElement.HorizontalScrollBarPadding * 2;
                }

                SetRelativeRect(element, elementRect);
            }

            protected override void MeasureScrollBar(IPlatformScrollBarAdapter scrollBar, Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override double GetPreferredScrollBarWidth(IPlatformScrollBarAdapter scrollBar)
            {
                var ultraSpreadsheet = _element.Control as UltraSpreadsheet;

                // Every vertical scroll bar gets the control's resolved width; the adapter
                // argument does not affect the result.
                return ultraSpreadsheet.VerticalScrollBarWidthResolved;
            }

            protected override double GetPreferredScrollBarHeight(IPlatformScrollBarAdapter scrollBar)
            {
                var ultraSpreadsheet = _element.Control as UltraSpreadsheet;

                var hScrollBarHeight = ultraSpreadsheet.HorizontalScrollBarHeightResolved;
                // With a tab item area, twice the padding is reserved around the bar; e.g. a
                // resolved height of 17 gives 17 + 10 = 27.
                if (HasTabItemArea)
                {
                    hScrollBarHeight = hScrollBarHeight + (SpreadsheetAreaUIElement.HorizontalScrollBarPadding * 2);
                }

                return hScrollBarHeight;
            }

            #endregion //ScrollBars

            #region SelectAllButton

            protected override void CreateSelectAllButton()
            {
                selectAllButtonUIElement = new SelectAllButtonUIElement(_element);
                // The select-all button sits at z-index 100, between the pane containers and the
                // header containers.
                AddElement(selectAllButtonUIElement, 100);
            }

            protected override void RemoveSelectAllButton()
            {
                RemoveElement(selectAllButtonUIElement);
                selectAllButtonUIElement = null;
            }

            protected override void ArrangeSelectAllButton(Portable.Rect rect)
            {
                SetRelativeRect(selectAllButtonUIElement, rect);
            }

            protected override void MeasureSelectAllButton(Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void InvalidateSelectAllButton()
            {
                // Guarded because invalidation can be requested while no button exists.
                if (selectAllButtonUIElement != null)
                    selectAllButtonUIElement.Invalidate();
            }

            #endregion //SelectAllButton

            #region Splitters

            protected override void InitializeSplitter(bool isRow, bool isEnabled, Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion regionBefore, Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion regionAfter)
            {
                // Requires CreateSplitter for the same orientation to have run first; otherwise
                // this field is null.
                var spliter = isRow ? rowSplitterUIElement : colSplitterUIElement;
                spliter.Enabled = isEnabled;
                // The unqualified SpreadsheetScrollRegion is a different type from the Core
                // regions in the parameters; the splitter receives the external object behind each
                // Core region.
                spliter.RegionBefore = (SpreadsheetScrollRegion)((Portable.Runtime.IWidgetInternalObject)regionBefore).ExternalObject;
                spliter.RegionAfter = (SpreadsheetScrollRegion)((Portable.Runtime.IWidgetInternalObject)regionAfter).ExternalObject;
            }

            protected override void CreateSplitter(bool isRow)
            {
                // One splitter field is kept per orientation, chosen by isRow.
                var element = new RowColSplitterUIElement(_element, isRow);

                if (isRow)
                {
                    rowSplitterUIElement = element;
                }
                else
                {
                    colSplitterUIElement = element;
                }

                AddElement(element, ZIndex_Splitter);
            }

            protected override void RemoveSplitter(bool isRow)
            {
                var element = isRow ? rowSplitterUIElement : colSplitterUIElement;

                RemoveElement(element);

                if (isRow)
                {
                    rowSplitterUIElement = null;
                }
                else
                {
                    colSplitterUIElement = null;
                }
            }

            protected override void ArrangeSplitter(bool isRow, Portable.Rect rect)
            {
                RowColSplitterUIElement element = isRow ? rowSplitterUIElement : colSplitterUIElement;
                SetRelativeRect(element, rect);
            }

            protected override void MeasureSplitter(bool isRow, Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override double GetPreferredSplitterThickness(bool isRow)
            {
                RowColSplitterUIElement element = isRow ? rowSplitterUIElement : colSplitterUIElement;
                // The preferred thickness is 3 when the splitter is enabled and 1 otherwise, so a
                // disabled splitter shows as a thin line.
                return element.Enabled ? 3 : 1;
            }

            protected override void CreateSplitterPreview(bool isRow)
            {
                // Preview elements are stored per orientation, like the splitters.
                var element = new SplitterPreviewUIElement(_element, isRow);

                if (isRow)
                {
                    rowSplitterPreviewUIElement = element;
                }
                else
                {
                    colSplitterPreviewUIElement = element;
                }

                AddElement(element, ZIndex_SplitterPreview);
            }

            protected override void RemoveSplitterPreview(bool isRow)
            {
                var element = isRow ? rowSplitterPreviewUIElement : colSplitterPreviewUIElement;

                RemoveElement(element);

                if (isRow)
                {
                    rowSplitterPreviewUIElement = null;
                }
                else
                {
                    colSplitterPreviewUIElement = null;
                }
            }

            protected override void ArrangeSplitterPreview(bool isRow, Portable.Rect rect)
            {
                SplitterPreviewUIElement element = isRow ? rowSplitterPreviewUIElement : colSplitterPreviewUIElement;
                SetRelativeRect(element, rect);
            }

            protected override void MeasureSplitterPreview(bool isRow, Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void InitializeSplitterIntersectionRect(Portable.Rect intersectionRect)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void CreateSplitterIntersection()
            {
                // A single element covers the intersection of the row and column splitters.
                rowColSplitterIntersectionUIElement = new RowColSplitterIntersectionUIElement(_element);
                AddElement(rowColSplitterIntersectionUIElement, ZIndex_SplitterIntersection);
            }

            protected override void RemoveSplitterIntersection()
            {
                RemoveElement(rowColSplitterIntersectionUIElement);
                rowColSplitterIntersectionUIElement = null;
            }

            protected override void ArrangeSplitterIntersection(Portable.Rect rect)
            {
                SetRelativeRect(rowColSplitterIntersectionUIElement, rect);
            }

            protected override void MeasureSplitterIntersection(Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            #endregion //Splitters

            #region TabArea

            protected override void CreateTabItemArea()
            {
                tabAreaUIElement = new TabAreaUIElement(_element);
                AddElement(tabAreaUIElement, ZIndex_TabArea);
            }

            protected override void RemoveTabItemArea()
            {
                RemoveElement(tabAreaUIElement);
                tabAreaUIElement = null;
            }

            protected override void ArrangeTabItemArea(Portable.Rect rect)
            {
                SetRelativeRect(tabAreaUIElement, rect);
            }

            protected override void MeasureTabItemArea(Portable.Size size)
            {
                // The element computes its preferred width from the available width;
                // PreferredTabItemAreaWidth reads it back, so this measure must run before that
                // property is read.
                tabAreaUIElement.CalculatePreferredWidth(size.Width);
            }

            protected override double PreferredTabItemAreaHeight
            {
                get
                {
                    // Height comes from the tab item area's own preferred height, not from the
                    // measure size.
                    return tabAreaUIElement.TabItemArea.GetPreferredHeight();
                }
            }

            protected override double PreferredTabItemAreaWidth
            {
                get
                {
                    return tabAreaUIElement.PreferredWidth;
                }
            }

            protected override void CreateTabItemAreaSplitter()
            {
                tabAreaSplitterUIElement = new TabAreaSplitterUIElement(_element);
                AddElement(tabAreaSplitterUIElement, ZIndex_TabAreaSplitter);
            }

            protected override void RemoveTabItemAreaSplitter()
            {
                RemoveElement(tabAreaSplitterUIElement);
                tabAreaSplitterUIElement = null;
            }

            protected override void ArrangeTabItemAreaSplitter(Portable.Rect rect)
            {
                SetRelativeRect(tabAreaSplitterUIElement, rect);
            }

            protected override void MeasureTabItemAreaSplitter(Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override double PreferredTabItemAreaSplitterHeight
            {
                get
                {
                    // Height follows the cached splitter image, while the width below is fixed at
                    // 28.
                    var splitterImage = SpreadsheetUtilities.GetCachedImage(CachedImages.NameBoxSplitterImage);
                    return splitterImage.Height;
                }
            }

            protected override double PreferredTabItemAreaSplitterWidth
            {
                get
                {
                    return 28;
                }
            }

            protected override void CreateTabAreaBackground()
            {
                tabAreaBackgroundUIElement = new TabAreaBackgroundUIElement(_element);
                // The tab area background is at 225 and the border at 250, so the border sorts
                // after the background, and both sort after the header containers at 200.
                AddElement(tabAreaBackgroundUIElement, 225);
            }

            protected override void RemoveTabAreaBackground()
            {
                RemoveElement(tabAreaBackgroundUIElement);
                tabAreaBackgroundUIElement = null;
            }

            protected override void ArrangeTabAreaBackground(Portable.Rect rect)
            {
                SetRelativeRect(tabAreaBackgroundUIElement, rect);
            }

            protected override void MeasureTabAreaBackground(Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override void CreateTabAreaBorder()
            {
                tabAreaBorderUIElement = new TabAreaBorderUIElement(_element);
                AddElement(tabAreaBorderUIElement, 250);
            }

            protected override void RemoveTabAreaBorder()
            {
                RemoveElement(tabAreaBorderUIElement);
                tabAreaBorderUIElement = null;
            }

            protected override void ArrangeTabAreaBorder(Portable.Rect rect)
            {
                SetRelativeRect(tabAreaBorderUIElement, rect);
            }

            protected override void MeasureTabAreaBorder(Portable.Size size)
            {
                // nothing to do here... only arrange cares about this
            }

            protected override double PreferredTabAreaBorderHeight
            {
                get
                {
                    // The tab area border is one unit tall.
                    return 1;
                }
            }

            #endregion //TabArea

            #region Misc

            /// <summary>
            /// No state here depends on the tab manager or pane manager, so these change
            /// notifications need no handling.
            /// </summary>
            protected override void OnTabManagerChanged(SpreadsheetTabManager oldValue, SpreadsheetTabManager newValue)
            {
            }

            protected override void OnSheetPaneManagerChanged(SpreadsheetPaneManager oldValue, SpreadsheetPaneManager newValue)
            {
            }

            #endregion //Misc

            #region IWfElement

            private void RemoveElement(UIElement element)
            {
                // The element must be registered: otherwise FindIndex returns -1 and RemoveAt
                // throws ArgumentOutOfRangeException. The element is disposed after it is
                // unregistered.
                int index = _childElements.FindIndex(o => o.Element == element);
                _childElements.RemoveAt(index);
                element.Dispose();
            }

            private void AddElement(UIElement element, int zIndex)
            {
                // New entries are appended, so the list must be sorted by z-index again before
                // ChildElements is next read.
                _isChildElementOrderDirty = true;
                _childElements.Add(new OrderedElement(element, zIndex));
            }

            /// <summary>
            /// Both arrange and measure invalidation dirty the whole element, and its next
            /// PositionChildElements runs Measure and Arrange again.
            /// </summary>
            protected internal override void InvalidateArrange()
            {
                // Only trigger Arrange if we haven't triggered Measure/Arrange
                // already with a pending dirty operation. We will be in Measure/Arrange manually
                // when we invoke SpreadsheetPanel.Measure/Arrange ourselves,
                // so don't dirty the control inadvertently in this case.
                if (!_isInMeasureOrArrange &&
                    !_element.ChildElementsDirty)
                {
                     _element.DirtyChildElements(!_element.IsDrawing);
                }
            }

            protected internal override void InvalidateMeasure()
            {
                // Only trigger Measure if we haven't triggered Measure/Arrange
                // already with a pending dirty operation. We will be in Measure/Arrange manually
                // when we invoke SpreadsheetPanel.Measure/Arrange ourselves,
                // so don't dirty the control inadvertently in this case.
                if (!_isInMeasureOrArrange &&
                    !_element.ChildElementsDirty)
                {
                    // If we're drawing, it's too late to try to dirty the UI
                    _element.DirtyChildElements(!_element.IsDrawing);
                }
            }

            protected override void CancelElementDragOverride()
            {
                var dragContext = _element.ControlElement;

                // The flag is cleared before capture ends, so this element's mouse handlers stop
                // forwarding to the manager.
                _element.IsDragInProgress = false;
                dragContext.TerminateCapture();
            }

            protected override bool StartDragOverride(SpreadsheetCursor cursor)
            {
                var dragContext = _element.ControlElement;

                // A splitter holding capture is made to release it, so that this element can take
                // capture for the new drag.
                if (dragContext.ElementWithMouseCapture is RowColSplitterUIElementBase)
                {
                    dragContext.TerminateCapture();
                }

                dragContext.CaptureMouseForElement(_element);

                // If capture could not be obtained, the drag is refused and IsDragInProgress stays
                // false.
                if (!_element.HasCapture)
                {
                    return false;
                }

                _element.IsDragInProgress = true;
                return true;
            }

            protected override PointF TransformPointFromPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, PointF panelPoint)
            {
                // Ideally this would happen in the Dimensions.ConvertPointScreenToSheet method,
                // but I wasn't able to make it work there
                var relativePanelBounds = paneLayer.LayerContainer.ToView().Rect;
                panelPoint.X = panelPoint.X - (relativePanelBounds.X - _element.Rect.X);
                panelPoint.Y = panelPoint.Y - (relativePanelBounds.Y - _element.Rect.Y);

                return panelPoint;
            }

            protected override PointF TransformPointFromControl(PointF controlPoint)
            {
                // Subtracts this element's origin, the same conversion GetRelativePoint makes for
                // mouse events.
                return new PointF(
                    controlPoint.X - _element.Rect.X,
                    controlPoint.Y - _element.Rect.Y);
            }

            protected override PointF TransformPointFromPanel(SheetLayerInfo<Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion> paneLayer, PointF panelPoint)
            {
                // Ideally this would happen in the Dimensions.ConvertPointScreenToSheet method,
                // but I wasn't able to make it work there
                var relativePanelBounds = paneLayer.LayerContainer.ToView().Rect;
                panelPoint.X = panelPoint.X - (relativePanelBounds.X - _element.Rect.X);
                panelPoint.Y = panelPoint.Y - (relativePanelBounds.Y - _element.Rect.Y);

                return panelPoint;
            }

            protected override Infragistics.Portable.Rect TransformBoundsToPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, Infragistics.Portable.Rect panelBounds)
            {
                // Ideally this would happen in the Dimensions.ConvertPointScreenToSheet method,
                // but I wasn't able to make it work there
                var relativePanelBounds = paneLayer.LayerContainer.ToView().Rect;
                panelBounds.X += (relativePanelBounds.X - _element.Rect.X);
                panelBounds.Y += (relativePanelBounds.Y - _element.Rect.Y);

                return panelBounds;
            }

            protected override PointF TransformPointToPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, PointF panelPoint)
            {
                // Ideally this would happen in the Dimensions.ConvertPointScreenToSheet method,
                // but I wasn't able to make it work there
                var relativePanelBounds = paneLayer.LayerContainer.ToView().Rect;
                panelPoint.X = panelPoint.X + (relativePanelBounds.X - _element.Rect.X);
                panelPoint.Y = panelPoint.Y + (relativePanelBounds.Y - _element.Rect.Y);

                return panelPoint;
            }

            #endregion //IWfElement

            #region Base class overrides

            public override Portable.Size Measure(Portable.Size availableSize)
            {
                // The previous value is restored in finally rather than cleared, so a nested
                // Measure or Arrange, or an exception, leaves the flag as the outer call set it.
                bool wasInMeasureOrArrange = _isInMeasureOrArrange;

                _isInMeasureOrArrange = true;
                try
                {
                    return base.Measure(availableSize);
                }
                finally
                {
                    _isInMeasureOrArrange = wasInMeasureOrArrange;
                }
            }

            public override Portable.Size Arrange(Portable.Size finalSize)
            {
                // Same save-and-restore of the layout flag as in Measure.
                bool wasInMeasureOrArrange = _isInMeasureOrArrange;

                _isInMeasureOrArrange = true;
                try
                {
                    return base.Arrange(finalSize);
                }
                finally
                {
                    _isInMeasureOrArrange = wasInMeasureOrArrange;
                }
            }

            #endregion //Base class overrides

            #region Internal Members

            internal IEnumerable<UIElement> ChildElements
            {
                get
                {
                    // The list is sorted only when something was added since the last read.
                    if (_isChildElementOrderDirty)
                    {
                        _isChildElementOrderDirty = false;
                        _childElements.Sort();
                    }

                    // The projection is deferred over the live list, so it must be enumerated
                    // before the next AddElement or RemoveElement changes the list.
                    return _childElements.Select(o => o.Element);
                }
            }

            internal void CancelElementDragInternal()
            {
                // Exposes the base class's protected drag cancellation to the owning element.
                base.CancelElementDrag();
            }

            internal EmbeddableUIElementBase GetCellEditorElement()
            {
                // Returns null while no in-place editor exists.
                if (inPlaceEditorContainerUIElement == null)
                    return null;

                return inPlaceEditorContainerUIElement.EmbeddableUIElement;
            }

            internal ScrollBarUIElement GetScrollBar(ScrollInfo scrollRegionInfo)
            {
                // A linear search that compares each Tag with the scroll info by reference and
                // returns the first match.
                foreach (KeyValuePair<IPlatformScrollBarAdapter, ScrollBarCache> pair in _scrollBars)
                {
                    if (pair.Value.Info.Tag == scrollRegionInfo)
                        return pair.Value.Element;
                }

                return null;
            }

            /// <summary>
            /// These wrappers let the owning element reach the base class's protected drag
            /// handlers.
            /// </summary>
            internal void OnElementDragMouseMoveInternal(PointF relativePoint)
            {
                OnElementDragMouseMove(relativePoint);
            }
            internal void OnElementDragMouseUpInternal()
            {
                OnElementDragMouseUp();
            }

            #endregion //Internal Members

            #region Private Members

            private void SetRelativeRect(UIElement element, Infragistics.Portable.Rect relativeRect)
            {
                // Converts the element-relative rect through SpreadsheetUtilities.GetAbsoluteRect
                // against the owning element; the arrange methods then read the absolute result
                // back from Rect.
                element.Rect = SpreadsheetUtilities.GetAbsoluteRect(_element, relativeRect);
            }

            #endregion Private Members
        }

        #endregion WfSpreadsheetAreaLayoutManager

        #region ScrollBarCache

        private class ScrollBarCache
        {
            /// <summary>
            /// Used as the key in the manager's scroll bar dictionary, so it is created once per
            /// cache and never replaced.
            /// </summary>
            internal readonly IPlatformScrollBarAdapter Adapter;
            internal readonly ScrollBarInfo Info;
            internal readonly ScrollBarUIElement Element;

            internal ScrollBarCache(ScrollBarInfo info, ScrollBarUIElement element)
            {
                Info = info;
                Element = element;
                Adapter = WfScrollBarInfoAdapter.Create(info);
            }
        }

        #endregion //ScrollBarCache

        #region OrderedElement

        /// <summary>
        /// Sorting compares only ZIndex; e.g. pane containers at -1 sort before the select-all
        /// button at 100, the headers at 200, the tab background at 225 and the tab border at 250.
        /// </summary>
        private struct OrderedElement : IComparable<OrderedElement>
        {
            #region Member Fields

            internal readonly UIElement Element;
            internal readonly int ZIndex;

            #endregion //Member Fields

            #region Constructor

            internal OrderedElement(UIElement element, int zindex)
            {
                Element = element;
                ZIndex = zindex;
            }

            #endregion //Constructor

            #region CompareTo

            public int CompareTo(OrderedElement other)
            {
                return this.ZIndex.CompareTo(other.ZIndex);
            }

            #endregion //CompareTo
        } 

        #endregion //OrderedElement
    }
}
