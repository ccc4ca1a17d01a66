/*
 * Places and draws the text of each visible cell value in a spreadsheet pane. The base layer
 * produces a CellInfo per visible value, each holding a CellValueUIElement with unzoomed,
 * layer-relative bounds, and the container renderer turns those into zoomed pixel rectangles
 * during PositionChildElements. A cell element draws a plain string itself in DrawForeground;
 * parsed formatted text or padded text is instead shown through formatted-text child elements
 * built in its own PositionChildElements. Afterwards, AddCellLocations reports where each cell's
 * text sits, from LastDrawTextRect when DrawForeground drew, or from the child section rects
 * otherwise.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using Infragistics.Controls.Primitives;
using Infragistics.Documents.Excel;
using Infragistics.Win;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.UltraWinSpreadsheet;
using SysMath = System.Math;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetPaneCellValueLayer : SpreadsheetPaneCellValueLayerBase<SpreadsheetPaneCellValueLayer.CellValueUIElement>
    {
        /// <summary>
        /// Overrides the renderer factory so that the layer's current renderer is the container
        /// element that parents all cell visuals, which Container and CreateVisual depend on.
        /// </summary>
        private class CellValueLayerView : SpreadsheetElementLayerView<SpreadsheetPane>
        {
            public override ILayerRenderer CreateRenderer()
            {
                return new CellValueContainerUIElement((SpreadsheetPaneCellValueLayer)Layer);
            }
        }

        public SpreadsheetPaneCellValueLayer(SpreadsheetPane pane)
            : base(pane, new CellValueLayerView(), true)
        {
        }

        /// <summary>
        /// Casts CurrentRenderer to the container type; a null renderer yields null, and a renderer
        /// of any other type throws InvalidCastException.
        /// </summary>
        internal CellValueContainerUIElement Container
        {
            get
            {
                return (CellValueContainerUIElement)CurrentRenderer;
            }
        }

        /// <summary>
        /// Each new visual is parented to Container, so a renderer must already be current when the
        /// base layer asks for visuals.
        /// </summary>
        protected override CellValueUIElement CreateVisual()
        {
            return new CellValueUIElement(this.Container);
        }

        /// <summary>
        /// Stores unzoomed, layer-relative bounds; the container's layout reads only Y and Height
        /// from them and recomputes horizontal placement from the value's column indexes.
        /// </summary>
        protected override void InitializeVisual(CellValueUIElement visual, SpreadsheetCellValueInfo value, double left, double top, double right, double bottom)
        {
            visual.RelativeRect = RectangleF.FromLTRB((float)left, (float)top, (float)right, (float)bottom);
            visual.Value = value;
        }

        /// <summary>
        /// Moves the visual without changing its size, so the stored Width and Height still serve
        /// later layout and shrink-to-fit.
        /// </summary>
        protected override void InitializeVisualOffset(CellValueUIElement visual, double left, double top)
        {
            RectangleF relativeRect = visual.RelativeRect;
            relativeRect.Location = new PointF((float)left, (float)top);
            visual.RelativeRect = relativeRect;
        }

        /// <summary>
        /// Visuals live as child elements of the container, so removing them from the layer means
        /// detaching them from that collection.
        /// </summary>
        protected override void RemoveAllVisuals()
        {
            this.Container.ChildElements.Clear();
        }

        protected override void RemoveVisual(CellValueUIElement visual)
        {
            this.Container.ChildElements.Remove(visual);
        }

        protected internal class CellValueContainerUIElement :
            SpreadsheetLayerRenderer<SpreadsheetPane>
        {
            internal CellValueContainerUIElement(SpreadsheetPaneCellValueLayer owner)
                : base(owner)
            {
            }

            /// <summary>
            /// The layer's layout runs first so CellInfos reflects the current state; then the
            /// children are cleared and every visual is re-added with a fresh pixel rect. Example
            /// at zoom 1.5, with a column offset of 100, LeftOffset 3, column end 164 and
            /// RightIndent 2: X = containerX + ceil(103 * 1.5) = containerX + 155, and Width =
            /// ceil((164 - 100 - 5) * 1.5) = ceil(88.5) = 89.
            /// </summary>
            protected override void PositionChildElements()
            {
                SpreadsheetPaneCellValueLayer layer = this.Generator;
                layer.PerformLayout();
                this.ChildElements.Clear();

                IEnumerable<CellInfo> visuals = layer.CellInfos;
                SpreadsheetPane pane = layer.ViewModel;
                // The row scroll region's zoom is applied to both the horizontal and vertical
                // measurements below.
                double zoominglevel = pane.RowScrollRegion.ZoomLevel;
                Point containerLoc = this.Rect.Location;
                SpreadsheetColumnScrollRegion columnScrollRegion = pane.ColumnScrollRegion;
                SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;

                foreach (CellInfo cellInfo in visuals)
                {
                    CellValueUIElement uiElement = cellInfo.Visual;
                    RectangleF relativeRect = uiElement.RelativeRect;

                    SpreadsheetCellValueInfo value = uiElement.Value;

                    // Horizontal bounds come from the column span of the value (start to end
                    // column), so text spanning several columns gets one rect across them.
                    double relativeColumnOffset = columnScrollRegion.GetRelativeOffset(value.ValueStartColumnIndex, true, true);
                    double relativeColumnEnd = columnScrollRegion.GetRelativeOffset(value.ValueEndColumnIndex, false, true);

                    int leftOffset = value.LeftOffset;
                    // Indents shrink the rect inside the cell span: LeftOffset and RightIndent
                    // come off the width, and TopIndent and BottomIndent come off the height.
                    Rectangle rect = new Rectangle(
                        containerLoc.X + SpreadsheetUtilities.ToSpreadsheetInt(SysMath.Ceiling((relativeColumnOffset + leftOffset) * zoominglevel)),
                        containerLoc.Y + SpreadsheetUtilities.ToSpreadsheetInt((relativeRect.Y + value.TopIndent) * zoominglevel),
                        (int)SysMath.Ceiling((relativeColumnEnd - relativeColumnOffset - (leftOffset + value.RightIndent)) * zoominglevel),
                        (int)SysMath.Ceiling((relativeRect.Height - (value.TopIndent + value.BottomIndent)) * zoominglevel)
                        );

                    uiElement.Rect = rect;
                    base.ChildElements.Add(uiElement);
                }
            }

            /// <summary>
            /// The owning layer, obtained by casting Owner; it gives access to the pane view model
            /// and the cell infos.
            /// </summary>
            internal SpreadsheetPaneCellValueLayer Generator
            {
                get
                {
                    return (SpreadsheetPaneCellValueLayer)this.Owner;
                }
            }
        }

        /// <summary>
        /// Shows a single cell value: plain strings are drawn directly, while formatted or padded
        /// text is hosted in reusable child elements.
        /// </summary>
        internal class CellValueUIElement : UIElement
        {
            /// <summary>
            /// Pixel rect of the text drawn by DrawForeground; it is reset to empty at each draw
            /// and layout, so a non-empty value means DrawForeground drew the text.
            /// </summary>
            internal RectangleF LastDrawTextRect;
            /// <summary>
            /// Unzoomed bounds relative to the layer, set by InitializeVisual and
            /// InitializeVisualOffset.
            /// </summary>
            internal RectangleF RelativeRect;
            internal SpreadsheetCellValueInfo Value;

            /// <summary>
            /// The main (or left, for padded text) formatted-text child is created lazily and
            /// reused on later layouts; the second one holds only the right-hand padding part of
            /// padded text.
            /// </summary>
            private FormattedTextUIElement formattedTextUIElement;
            private FormattedTextUIElement formattedTextUIElement2;

            internal CellValueUIElement(CellValueContainerUIElement parent)
                : base(parent)
            { }

            /// <summary>
            /// Clipping is on when there is no value, when rows clip, or when either clip column
            /// bound is set; otherwise unwrapped text can spill over neighbouring cells, matching
            /// the NoClip flag used in DrawForeground.
            /// </summary>
            protected override bool ClipSelf
            {
                get { return this.Value == null || this.Value.ClipRows || this.Value.ClipStartColumnIndex.HasValue || this.Value.ClipEndColumnIndex.HasValue; }
            }

            /// <summary>
            /// Removing BackColor from the requested properties and forcing a transparent back
            /// color means this element paints no background over what lies beneath it.
            /// </summary>
            protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
            {
                requestedProps = requestedProps & ~AppearancePropFlags.BackColor;

                appearance.BackColorAlpha = Alpha.Transparent;

                base.InitAppearance(ref appearance, ref requestedProps);
            }

            /// <summary>
            /// Handles only non-padded text whose value is a non-empty string; parsed formatted
            /// text and padded text produce no drawing here and are shown by child elements
            /// instead.
            /// </summary>
            protected override void DrawForeground(ref UIElementDrawParams drawParams)
            {
                SpreadsheetCellValueInfo value = this.Value;

                this.LastDrawTextRect = RectangleF.Empty;

                if (value != null && value.ValueToRender != null && !value.FormattedText.IsPaddedText)
                {
                    // The cast requires the formatted text to be a WfSpreadsheetText; any other
                    // implementation throws.
                    WfSpreadsheetText fst = (WfSpreadsheetText)value.FormattedText;

                    if (fst.Value is string)
                    {
                        string text = (string)fst.Value;
                        if (false == string.IsNullOrEmpty(text))
                        {

                            CellValueContainerUIElement container = (CellValueContainerUIElement)this.Parent;

                            Point containerLoc = container.Rect.Location;

                            SpreadsheetPane pane = container.Generator.ViewModel;

                            WfSpreadsheetRenderCache cache = (WfSpreadsheetRenderCache)pane.Owner.RenderCache;

                            StringFormatFlags format = StringFormatFlags.DisplayFormatControl;

                            double zoominglevel = pane.RowScrollRegion.ZoomLevel;

                            RectangleF relativeRect = this.RelativeRect;

                            Rectangle rect = this.Rect;

                            if (false == value.ComputedWrapText)
                            {
                                format |= StringFormatFlags.NoWrap;

                                // if we're not wrapping, then let the text flow over the neighbouring cells
                                format |= StringFormatFlags.NoClip;
                            }
                            else
                            {
                                // With wrapping on, LineLimit keeps only whole lines that fit in
                                // the layout rect.
                                format |= StringFormatFlags.LineLimit;
                            }

                            StringAlignment verticalAlignment;
                            VAlign verticalAlign;

                            // Distributed and any unlisted value are drawn vertically centred, the
                            // same as Center.
                            switch (value.VerticalAlignment)
                            {
                                case VerticalCellAlignment.Top:
                                    verticalAlignment = StringAlignment.Near;
                                    verticalAlign = VAlign.Top;
                                    break;
                                case VerticalCellAlignment.Center:
                                case VerticalCellAlignment.Distributed:
                                default:
                                    verticalAlignment = StringAlignment.Center;
                                    verticalAlign = VAlign.Middle;
                                    break;
                                case VerticalCellAlignment.Bottom:
                                    verticalAlignment = StringAlignment.Far;
                                    verticalAlign = VAlign.Bottom;
                                    break;
                            }

                            StringAlignment horizontalAlignment;
                            HAlign horizontalAlign;

                            // Justify, CenterAcrossSelection and Distributed are drawn centred;
                            // General, Fill and any other unlisted value, Left included, fall to
                            // the default left alignment.
                            switch (value.HorizontalAlignment)
                            {
                                case HorizontalCellAlignment.Center:
                                case HorizontalCellAlignment.Justify:
                                case HorizontalCellAlignment.CenterAcrossSelection:
                                case HorizontalCellAlignment.Distributed:
                                    horizontalAlignment = StringAlignment.Center;
                                    horizontalAlign = HAlign.Center;
                                    break;
                                case HorizontalCellAlignment.General:
                                default:
                                    horizontalAlignment = StringAlignment.Near;
                                    horizontalAlign = HAlign.Left;
                                    break;
                                case HorizontalCellAlignment.Right:
                                    horizontalAlignment = StringAlignment.Far;
                                    horizontalAlign = HAlign.Right;
                                    break;
                            }

                            // the actual alignment here doesn't matter since we're going to adjust the rect
                            // later. we want them to use the default drawutility method which will handle
                            // stuff like the hot key and setting the flags up properly
                            StringFormat stringFormat = drawParams.draw.GetCachedStringFormat(
                                format, horizontalAlignment, verticalAlignment, StringTrimming.None, System.Drawing.Text.HotkeyPrefix.None);

                            GdiDrawStringFlags gdiDrawStringFlags = DrawUtility.GetGdiDrawStringFlags(this) | GdiDrawStringFlags.PreserveMnemonics;

                            RectangleF stdDrawRect = new RectangleF(rect.X, rect.Y, rect.Width, rect.Height);

                            // let's determine the zoom level we want to apply - one which uses a font 
                            // that will allow the formatted text to fit within the cell.
                            double shrinkToFitZoomLevel = 1;
                            // Both ratios compare unzoomed sizes, so zoom cancels out. Example:
                            // cell 50x20 against text 80x15 gives 0.625 and 1.33; since one is
                            // below 1, the factor becomes min = 0.625. When both are 1 or more,
                            // the factor stays at 1 and the normally scaled font is used.
                            if (value.ShrinkToFit)
                            {
                                double horzShrink = this.RelativeRect.Width / fst.Width;
                                double vertShrink = this.RelativeRect.Height / fst.Height;

                                if (horzShrink < 1 || vertShrink < 1)
                                    shrinkToFitZoomLevel = SysMath.Min(horzShrink, vertShrink);
                            }

                            Font font = shrinkToFitZoomLevel >= 1
                               ? cache.GetScaledFont(fst.Format, zoominglevel)
                               : cache.GetScaledToFitFont(fst.Format, zoominglevel * shrinkToFitZoomLevel);

                            DrawStringParameters drawStringParams = new DrawStringParameters(
                                drawParams.Graphics,
                                text, font,
                                cache.GetBrush(value.Foreground),
                                stdDrawRect,
                                stringFormat,
                                gdiDrawStringFlags,
                                null);

                            // The measured text size is scaled only by the zoom, not by the shrink
                            // factor; it sizes the alignment rect and is the step width for Fill
                            // repeats.
                            float logicalTextWidth = (float)(fst.Width * zoominglevel);
                            RectangleF actualTextRect = new RectangleF(
                                stdDrawRect.X, stdDrawRect.Y,
                                logicalTextWidth,
                                (float)(fst.Height * zoominglevel));

                            // Aligns the measured text rect inside the cell rect; the result
                            // becomes LastDrawTextRect, which reports where the text lies.
                            DrawUtility.AdjustHAlign(horizontalAlign, ref actualTextRect, stdDrawRect);
                            DrawUtility.AdjustVAlign(verticalAlign, ref actualTextRect, stdDrawRect);

                            // If the cell is filled, then keep redrawing the text while it still fits
                            // in the remaining space, extending the text rect as appropriate
                            while (true)
                            {
                                // For Fill, the text is drawn again after each copy while another
                                // full copy fits. Example: a cell 100 wide with text 30 wide draws
                                // at offsets 0, 30 and 60; the remaining width then drops to 10,
                                // which is less than 30, so the loop stops with the text rect 90
                                // wide.
                                DrawUtility.DrawString(ref drawStringParams);
                                if (value.HorizontalAlignment != HorizontalCellAlignment.Fill)
                                    break;

                                stdDrawRect.X += logicalTextWidth;
                                stdDrawRect.Width = SysMath.Max(stdDrawRect.Width - logicalTextWidth, 0);

                                drawStringParams.LayoutBounds = stdDrawRect;

                                if (logicalTextWidth > stdDrawRect.Width)
                                    break;

                                actualTextRect.Width += logicalTextWidth;
                            }

                            this.LastDrawTextRect = actualTextRect;
                        }
                    }
                }
            }

            /// <summary>
            /// A request for SpreadsheetCell context yields the cell at the value's start row and
            /// column; Value must be set, or this throws.
            /// </summary>
            public override object GetContext(Type type, bool checkParentElementContexts)
            {
                if (type == typeof(Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell))
                {
                    SpreadsheetCellValueInfo value = this.Value;

                    return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetCell(value.StartRowIndex, value.StartColumnIndex);
                }

                return base.GetContext(type, checkParentElementContexts);
            }

            /// <summary>
            /// Clip region for the cell: it spans the clip columns when set, falling back to the
            /// value's own columns. It uses the full RelativeRect height without the indents, so it
            /// can be larger than Rect. Zoom here comes from the column scroll region.
            /// </summary>
            public override Region Region
            {
                get
                {
                    SpreadsheetCellValueInfo value = this.Value;
                    if (value != null)
                    {
                        CellValueContainerUIElement container = (CellValueContainerUIElement)this.Parent;

                        Point containerLoc = container.Rect.Location;
                        SpreadsheetColumnScrollRegion columnScrollRegion = container.Generator.ViewModel.ColumnScrollRegion;
                        double zoominglevel = columnScrollRegion.ZoomLevel;

                        double left = columnScrollRegion.GetRelativeOffset(value.ClipStartColumnIndex ?? value.ValueStartColumnIndex, true, true);
                        double right = columnScrollRegion.GetRelativeOffset(value.ClipEndColumnIndex ?? value.ValueEndColumnIndex, false, true);

                        Rectangle rect = new Rectangle(
                                containerLoc.X + SpreadsheetUtilities.ToSpreadsheetInt(SysMath.Ceiling(left * zoominglevel)),
                                containerLoc.Y + SpreadsheetUtilities.ToSpreadsheetInt(this.RelativeRect.Y * zoominglevel),
                                (int)SysMath.Ceiling((right - left) * zoominglevel),
                                (int)SysMath.Ceiling(this.RelativeRect.Height * zoominglevel));

                        return new Region(rect);
                    }

                    return base.Region;
                }
            }

            /// <summary>
            /// Rebuilds the formatted-text children on each layout. It leaves no children for a
            /// null value to render, a plain string (drawn by DrawForeground), or text that is
            /// neither parsed nor padded. Value must be non-null, because FormattedText is read
            /// before any check.
            /// </summary>
            protected override void PositionChildElements()
            {
                this.ChildElements.Clear();

                SpreadsheetCellValueInfo value = this.Value;
                SpreadsheetText valueText = value.FormattedText;
                // Padded text is split into a Left part (the main text) and a Right part (the
                // padding) that are laid out side by side.
                SpreadsheetTextWithPadding fstp = valueText.IsPaddedText ? (SpreadsheetTextWithPadding)valueText : null;

                WfSpreadsheetText fst = fstp != null ? (WfSpreadsheetText)fstp.Left : (WfSpreadsheetText)value.FormattedText;
                WfSpreadsheetText padding = fstp != null ? (WfSpreadsheetText)fstp.Right : null;

                if (fst == null || value.ValueToRender == null)
                    return;

                if (fst.Value is string)
                    return;

                ParsedFormattedTextValue fstValue = fst.Value as ParsedFormattedTextValue;

                if (fstValue == null && valueText.IsPaddedText == false)
                    return;

                // Clearing the last drawn rect makes AddCellLocations use the child section rects
                // for this cell.
                this.LastDrawTextRect = RectangleF.Empty;

                if (formattedTextUIElement == null)
                    formattedTextUIElement = new Infragistics.Win.UltraWinSpreadsheet.UIElements.SpreadsheetFormattedTextUIElement(this);

                // Vertical alignment goes onto the child element, because the child's rect covers
                // the whole cell rather than a text-sized area.
                Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUtilities.InitializeVerticalAlignment(formattedTextUIElement, value.VerticalAlignment);

                Rectangle formattedTextRect = Rectangle.Empty;

                CellValueContainerUIElement container = (CellValueContainerUIElement)this.Parent;

                SpreadsheetPane pane = container.Generator.ViewModel;

                double zoom = pane.RowScrollRegion.ZoomLevel;

                bool shrinkToFit = value.ShrinkToFit;

                if (shrinkToFit)
                {
                    // cache this value since its measuring that will determine the 
                    // font used which we should only compute once.
                    if (fst.CachedShrinkToFitParsedFormattedTextValue != null)
                    {
                        fstValue = fst.CachedShrinkToFitParsedFormattedTextValue;
                        formattedTextRect = this.Rect;
                    }
                    else
                    {
                        // These are the same unzoomed ratios as in DrawForeground; the smaller one
                        // scales the zoom when the text overflows either dimension.
                        double horzShrink = this.RelativeRect.Width / fst.Width;
                        double vertShrink = this.RelativeRect.Height / fst.Height;

                        if (horzShrink < 1 || vertShrink < 1)
                        {
                            formattedTextRect = this.Rect;
                            // The reduced zoom also applies to the padding widths computed further
                            // down for padded text.
                            zoom *= SysMath.Min(horzShrink, vertShrink);

                            // This requires the element's control to be an UltraSpreadsheet;
                            // otherwise the null result throws on the next line.
                            var workbookControl = (Control as UltraSpreadsheet);

                            var owner = workbookControl.Implementation.SheetManager.OwnerState;

                            var cache = (WfSpreadsheetRenderCache)owner.RenderCache;


                            // trigger their logic to create a parsed value for the formatted text against
                            // a dummy renderer that will be used to measure the text within the drawing
                            // context for this render pass.
                            if (value.ValueToRender is FormattedString)
                            {
                                FormattedString formattedString = (FormattedString)value.ValueToRender;

                                fstValue = cache.CreateParsedFormattedText(formattedString, fst.Format, SpreadsheetUtilities.ToIGTextAlignment(Value.HorizontalAlignment), false, zoom, value.WrapText);
                            }
                            else if (value.ValueToRender is string ||
                                value.ValueToRender == null)
                            {
                                string text = (string)value.ValueToRender ?? string.Empty;
                                fstValue = cache.CreateParsedFormattedText(text, fst.Format, SpreadsheetUtilities.ToIGTextAlignment(Value.HorizontalAlignment), false, zoom, value.WrapText);
                            }


                            // Caching here means later layouts skip the re-measure and take the
                            // branch above.
                            fst.CachedShrinkToFitParsedFormattedTextValue = fstValue;
                        }
                        else
                        {
                            // turn it off so we don't waste time trying to compute the value and locations
                            // again since whatever we compute will remain the same
                            shrinkToFit = false;
                        }
                    }
                }

                // Example: an element at X 10 and width 100, padding width 12 and zoom 1.5: right
                // width = ceil(18) = 18 at X 92, and left width = 82. After widening, the left
                // rect is X 8, width 86, and the right rect is X 90, width 22.
                if (valueText.IsPaddedText)
                {
                    if (this.formattedTextUIElement2 == null)
                        this.formattedTextUIElement2 = new Infragistics.Win.UltraWinSpreadsheet.UIElements.SpreadsheetFormattedTextUIElement(this);

                    Infragistics.Win.UltraWinSpreadsheet.SpreadsheetUtilities.InitializeVerticalAlignment(this.formattedTextUIElement2, value.VerticalAlignment);

                    Rectangle elementRect = this.Rect;
                    Rectangle rightRect = elementRect;

                    rightRect.X = rightRect.Right - (int)SysMath.Ceiling((padding.Width) * zoom);
                    rightRect.Width = (int)SysMath.Ceiling((padding.Width) * zoom);

                    Rectangle leftRect = elementRect;
                    // Max keeps the left width non-negative when the padding is wider than the
                    // cell.
                    leftRect.Width = SysMath.Max(0, leftRect.Width - rightRect.Width);

                    // We need the left and right text to be aligned as if it was a single cell, so
                    // both rects are widened to include the ends.
                    // 
                    leftRect.X -= 2;
                    leftRect.Width += 4;
                    rightRect.X -= 2;
                    rightRect.Width += 4;

                    formattedTextUIElement.Value = fstValue;
                    formattedTextUIElement.Rect = leftRect;

                    this.ChildElements.Add(formattedTextUIElement);

                    // The right part's value must be a ParsedFormattedTextValue, or the cast
                    // throws.
                    this.formattedTextUIElement2.Value = (ParsedFormattedTextValue)padding.Value;
                    this.formattedTextUIElement2.Rect = rightRect;

                    this.ChildElements.Add(this.formattedTextUIElement2);
                }
                else
                {
                    // When shrink-to-fit applied, formattedTextRect was already set to the
                    // unwidened element rect above; only the normal path widens by 2 pixels on
                    // each side.
                    if (false == shrinkToFit)
                    {
                        // We need the text to be aligned as it would be in a single cell, so the
                        // rect is widened to include the ends.
                        // 
                        var elementRect = this.Rect;
                        elementRect.X -= 2;
                        elementRect.Width += 4;
                        formattedTextRect = elementRect;
                    }

                    formattedTextUIElement.Value = fstValue;
                    formattedTextUIElement.Rect = formattedTextRect;

                    this.ChildElements.Add(formattedTextUIElement);
                }
            }

            /// <summary>
            /// Records the pixel rect of this cell's text, relative to the ancestor's rect, under
            /// the key of the start row and column. It overwrites any earlier entry for that cell
            /// and adds nothing when no text rect was found.
            /// </summary>
            internal void AddCellLocations(Dictionary<SpreadsheetCell, Infragistics.Portable.Rect> locations, UIElement relativeAncestor)
            {
                var value = this.Value;
                if (value != null)
                {
                    // if we needed to draw the text (based on the appearance effects), use that rect
                    // to resolve the location
                    if (false == this.LastDrawTextRect.IsEmpty)
                    {
                        var rect = relativeAncestor.Rect;
                        locations[new SpreadsheetCell(value.StartRowIndex, value.StartColumnIndex)] = new Infragistics.Portable.Rect(
                            this.LastDrawTextRect.X - rect.X,
                            this.LastDrawTextRect.Y - rect.Y,
                            this.LastDrawTextRect.Width,
                            this.LastDrawTextRect.Height);
                    }
                    else if (this.HasChildElements)
                    {
                        // otherwise it must be formatted text or padded text
                        var rect = Rectangle.Empty;

                        // The child elements are kept between layouts but may not be current
                        // children (the second is added only for padded text), so membership is
                        // checked before measuring.
                        if (this.formattedTextUIElement != null && this.ChildElements.Contains(this.formattedTextUIElement))
                            GetInlineRects(this.formattedTextUIElement, ref rect);

                        if (this.formattedTextUIElement2 != null && this.ChildElements.Contains(this.formattedTextUIElement2))
                            GetInlineRects(this.formattedTextUIElement2, ref rect);

                        if (false == rect.IsEmpty)
                        {
                            var parentRect = relativeAncestor.Rect;
                            locations[new SpreadsheetCell(value.StartRowIndex, value.StartColumnIndex)] = new Infragistics.Portable.Rect(
                                rect.X - parentRect.X,
                                rect.Y - parentRect.Y,
                                rect.Width,
                                rect.Height);
                        }
                    }
                }
            }

            /// <summary>
            /// Recursively merges text section rects: an element that is a block, or is not a
            /// section, is descended into, and any other section contributes its rect. Example:
            /// sections (10,5,20,12) and (30,5,15,12) union to (10,5,35,12).
            /// </summary>
            private static void GetInlineRects(UIElement nodeElement, ref Rectangle rect)
            {
                if (nodeElement is BlockUIElement || !(nodeElement is SectionUIElement))
                {
                    // iterate over each child element
                    if (nodeElement.HasChildElements)
                    {
                        int count = nodeElement.ChildElements.Count;
                        for (int i = 0; i < count; i++)
                        {
                            var childNode = nodeElement.ChildElements[i];

                            GetInlineRects(childNode, ref rect);
                        }
                    }
                }
                else
                {
                    // combine the rect of each section into the overall text rect
                    var sectionRect = nodeElement.Rect;

                    // The empty check matters because a union with Rectangle.Empty would stretch
                    // the result to include the origin (0,0).
                    if (rect.IsEmpty)
                        rect = sectionRect;
                    else
                        rect = Rectangle.Union(rect, sectionRect);
                }
            }
        }
    }
}
