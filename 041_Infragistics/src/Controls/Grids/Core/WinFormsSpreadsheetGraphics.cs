/*
 * Implements the spreadsheet drawing interface on top of a System.Drawing Graphics by turning
 * double coordinates into GDI+ fills, lines, paths and images. Brushes and pens come from the
 * private GetBrush and GetPen helpers or straight from the render cache. A resource that came from
 * the cache is shared and left alive, while one built for a single call is disposed right after
 * drawing, so each caller carries an isCached flag from creation to cleanup. Methods that change
 * the Graphics transform, smoothing mode or clip put it back after drawing. The render cache also
 * supplies the workbook used to resolve colours and the control whose look creates brushes.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using Infragistics.Documents.Excel;
using Infragistics.Win.UltraWinSpreadsheet;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Provides WinForms-specific functionality for the spreadsheet control.
    /// </summary>
    internal class WinFormsSpreadsheetGraphics : ISpreadsheetGraphics
    {
        /// <summary>
        /// Target surface for every draw call; its transform, smoothing mode and clip are changed
        /// only temporarily.
        /// </summary>
        private readonly System.Drawing.Graphics _g;
        /// <summary>
        /// Shared store for brushes, pens and the icon bitmap, and the route to the workbook and
        /// control used for colour resolution.
        /// </summary>
        private readonly WfSpreadsheetRenderCache _renderCache;

        internal WinFormsSpreadsheetGraphics(System.Drawing.Graphics g, WfSpreadsheetRenderCache renderCache)
        {
            _g = g;
            _renderCache = renderCache;
        }

        /// <summary>
        /// Builds a glyph path from fixed coordinates chosen by the sort and filter bits, then
        /// fills it with the normal or pressed brush at (x, y). The path is filled while the
        /// Graphics is translated and scaled, so the coordinates are relative to the button's
        /// corner.
        /// </summary>
        public void DrawDropDownGlyph(SpreadsheetDropDownButtonState state, double x, double y, double width, double height)
        {
            // Winding fill mode makes overlapping figures fill as one solid shape instead of
            // cancelling each other where they overlap.
            var path = new System.Drawing.Drawing2D.GraphicsPath();
            path.FillMode = System.Drawing.Drawing2D.FillMode.Winding;

            // Masking to the three sort and filter bits keeps other flags such as IsOpen out of
            // the shape choice. Ascending together with descending, with or without filtered,
            // matches no case and falls to the default shape.
            switch (state & (SpreadsheetDropDownButtonState.IsSortedAscending | SpreadsheetDropDownButtonState.IsSortedDescending | SpreadsheetDropDownButtonState.IsFiltered))
            {
                // Filtered only: a six-point closed figure plus a three-point triangle.
                case SpreadsheetDropDownButtonState.IsFiltered:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(4.5F, 2.5F),
                        new System.Drawing.PointF(13.5F, 2.5F),
                        new System.Drawing.PointF(10.5F, 6),
                        new System.Drawing.PointF(10.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 6)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(1.5F, 8.5F),
                        new System.Drawing.PointF(6.5F, 8.5F),
                        new System.Drawing.PointF(4, 11.5F)
                    });
                    break;
                // Filtered with ascending: the same six-point figure plus a thin vertical bar and
                // a short crossbar near the top of the bar.
                case SpreadsheetDropDownButtonState.IsSortedAscending | SpreadsheetDropDownButtonState.IsFiltered:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(4.5F, 2.5F),
                        new System.Drawing.PointF(13.5F, 2.5F),
                        new System.Drawing.PointF(10.5F, 6),
                        new System.Drawing.PointF(10.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 6)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(2.5F, 3.5F),
                        new System.Drawing.PointF(2.5F, 11.5F),
                        new System.Drawing.PointF(3.5F, 11.5F),
                        new System.Drawing.PointF(3.5F, 3.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(4.5F, 4.5F),
                        new System.Drawing.PointF(1.5F, 4.5F),
                        new System.Drawing.PointF(1.5F, 5.5F),
                        new System.Drawing.PointF(4.5F, 5.5F)
                    });
                    break;
                // Filtered with descending: matches the ascending case except that the crossbar
                // sits near the bottom of the bar.
                case SpreadsheetDropDownButtonState.IsSortedDescending | SpreadsheetDropDownButtonState.IsFiltered:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(4.5F, 2.5F),
                        new System.Drawing.PointF(13.5F, 2.5F),
                        new System.Drawing.PointF(10.5F, 6),
                        new System.Drawing.PointF(10.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 10.5F),
                        new System.Drawing.PointF(7.5F, 6)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(2.5F, 3.5F),
                        new System.Drawing.PointF(2.5F, 11.5F),
                        new System.Drawing.PointF(3.5F, 11.5F),
                        new System.Drawing.PointF(3.5F, 3.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(4.5F, 9.5F),
                        new System.Drawing.PointF(1.5F, 9.5F),
                        new System.Drawing.PointF(1.5F, 10.5F),
                        new System.Drawing.PointF(4.5F, 10.5F)
                    });
                    break;
                // Sorted ascending without a filter: a vertical bar with a crossbar near its top,
                // plus a triangle on the left.
                case SpreadsheetDropDownButtonState.IsSortedAscending:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(9.5F, 2.5F),
                        new System.Drawing.PointF(9.5F, 10.5F),
                        new System.Drawing.PointF(10.5F, 10.5F),
                        new System.Drawing.PointF(10.5F, 2.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(11.5F, 3.5F),
                        new System.Drawing.PointF(8.5F, 3.5F),
                        new System.Drawing.PointF(8.5F, 4.5F),
                        new System.Drawing.PointF(11.5F, 4.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(2.5F, 8.5F),
                        new System.Drawing.PointF(7.5F, 8.5F),
                        new System.Drawing.PointF(5, 11.5F)
                    });
                    break;
                // Sorted descending without a filter: the same bar and triangle, with the crossbar
                // lower down.
                case SpreadsheetDropDownButtonState.IsSortedDescending:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(9.5F, 2.5F),
                        new System.Drawing.PointF(9.5F, 10.5F),
                        new System.Drawing.PointF(10.5F, 10.5F),
                        new System.Drawing.PointF(10.5F, 2.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(11.5F, 8.5F),
                        new System.Drawing.PointF(8.5F, 8.5F),
                        new System.Drawing.PointF(8.5F, 9.5F),
                        new System.Drawing.PointF(11.5F, 9.5F)
                    });
                    path.CloseFigure();
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(2.5F, 8.5F),
                        new System.Drawing.PointF(7.5F, 8.5F),
                        new System.Drawing.PointF(5, 11.5F)
                    });
                    break;
                // No sort or filter bits, or a combination no case handles: a single triangle.
                default:
                    path.AddLines(new System.Drawing.PointF[]
                    {
                        new System.Drawing.PointF(3.5F, 5.5F),
                        new System.Drawing.PointF(10.5F, 5.5F),
                        new System.Drawing.PointF(7.5F, 9.5F)
                    });
                    break;
            }

            using (var transform = new System.Drawing.Drawing2D.Matrix())
            {
                transform.Translate((float)x, (float)y);
                transform.Scale((float)Math.Min(1, width / 15), (float)Math.Min(1, height / 15));

                // The saved state is restored after the fill so the translate and scale do not
                // leak into later drawing on the shared Graphics.
                var graphicsState = _g.Save();

                _g.TranslateTransform((float)x, (float)y);
                // Scaling only ever shrinks the glyph: a width of 10 gives 10/15 ≈ 0.667, while a
                // width of 20 gives min(1, 1.33) = 1, so large buttons draw the glyph at its base
                // size.
                _g.ScaleTransform((float)Math.Min(1, width / 15), (float)Math.Min(1, height / 15));

                var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());
                // The IsOpen bit selects the pressed resource. Any other bits leave the normal
                // glyph brush.
                var id = (state & SpreadsheetDropDownButtonState.IsOpen) == 0 ? SpreadsheetResourceId.DropDownButtonGlyph : SpreadsheetResourceId.DropDownButtonGlyphPressed;

                bool isCached;
                var brush = GetBrush(id, rect, out isCached);

                _g.FillPath(brush, path);
                _g.Restore(graphicsState);

                // A brush that GetBrush built only for this call is disposed here. A cached brush
                // stays alive for later calls.
                if (!isCached)
                {
                    brush.Dispose();
                }
            }
        }

        /// <summary>
        /// Draws an anti-aliased ellipse outline with a pen of the given width wrapped around the
        /// resource brush.
        /// </summary>
        public void DrawEllipse(double penWidth, SpreadsheetResourceId id, double dpiFactor, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            bool brushIsCached;
            var innerBrush = GetBrush(id, rect, out brushIsCached);

            // The pen may be cached only when its brush is cached, because the pen holds that
            // brush and a per-call brush is disposed at the end of this method.
            var pen = GetPen((float)penWidth, innerBrush, dpiFactor, brushIsCached);


            // The old smoothing mode is put back after the draw so anti-aliasing applies to this
            // ellipse only.
            var oldMode = _g.SmoothingMode;
            _g.SmoothingMode = SmoothingMode.AntiAlias;
            _g.DrawEllipse(pen, (float)x, (float)y, (float)width, (float)height);
            _g.SmoothingMode = oldMode;

            // The brush and pen built for this call are disposed together. Cached ones are shared
            // and stay alive.
            if (!brushIsCached)
            {
                innerBrush.Dispose();
                pen.Dispose();
            }
        }

        /// <summary>
        /// Draws one icon from a sprite strip, scaled into the destination rectangle and clipped to
        /// the clip rectangle. Nothing is drawn for FormatConditionIcon.None.
        /// </summary>
        public void DrawIcon(FormatConditionIcon icon, double x, double y, double width, double height, double clipX, double clipY, double clipWidth, double clipHeight)
        {
            if (icon != FormatConditionIcon.None)
            {
                // The strip is decoded from the cache's stream on first use and then kept in the
                // render cache under the "IconImage" key, so later calls skip decoding.
                var bitmap = _renderCache.GetCachedResource<Bitmap>(false, "IconImage");
                if (bitmap == null)
                {
                    var stream = _renderCache.GetIconImageStream();
                    bitmap = (Bitmap)Image.FromStream(stream);
                    _renderCache.CacheResource<Bitmap>(false, bitmap, "IconImage");
                }

                // Icons sit side by side in 16×16 cells, with the column taken from the enum value
                // minus one. For example, a value of 3 reads the source rectangle x = 32, y = 0,
                // 16×16.
                var src = new System.Drawing.RectangleF(16F * ((int)icon - 1), 0, 16, 16);
                var dest = new System.Drawing.RectangleF((float)x, (float)y, (float)width, (float)height);

                // The current clip is kept so the finally block can restore it even if DrawImage
                // throws.
                var prevClip = _g.Clip;
                try
                {
                    _g.SetClip(new System.Drawing.RectangleF((float)clipX, (float)clipY, (float)clipWidth, (float)clipHeight));

                    _g.DrawImage(bitmap, dest, src, GraphicsUnit.Pixel);
                }
                finally
                {
                    _g.Clip = prevClip;

                    if (prevClip != null)
                    {
                        prevClip.Dispose();
                    }
                }

            }
        }

        /// <summary>
        /// Draws a cell-border line with a resource brush. The brush rectangle spans the two
        /// endpoints, so a horizontal line yields a zero-height rectangle.
        /// </summary>
        public void DrawLine(CellBorderPen pen, SpreadsheetResourceId id, double dpiFactor, double x1, double y1, double x2, double y2)
        {
            var rect = System.Drawing.Rectangle.FromLTRB(x1.ToSpreadsheetInt(), y1.ToSpreadsheetInt(), x2.ToSpreadsheetInt(), y2.ToSpreadsheetInt());

            bool brushIsCached;
            var innerBrush = GetBrush(id, rect, out brushIsCached);

            // Caching follows the brush: a per-call brush gets a per-call pen, and both are
            // disposed below.
            var outerPen = GetPen(pen, innerBrush, dpiFactor, brushIsCached);

            _g.DrawLine(outerPen, (float)x1, (float)y1, (float)x2, (float)y2);

            if (!brushIsCached)
            {
                innerBrush.Dispose();
                outerPen.Dispose();
            }
        }

        /// <summary>
        /// Resolves the colour against the workbook, using its cell-border resolution, then draws
        /// through the Color overload, where brush and pen are both cached.
        /// </summary>
        public void DrawLine(CellBorderPen pen, WorkbookColorInfo colorInfo, double dpiFactor, double x1, double y1, double x2, double y2)
        {
            var color = colorInfo.GetResolvedColorInternal(_renderCache.Workbook, forCellBorder: true);

            DrawLine(pen, color, dpiFactor, x1, y1, x2, y2);
        }

        /// <summary>
        /// Both the brush and the pen come from caches, so nothing is disposed here.
        /// </summary>
        public void DrawLine(CellBorderPen pen, Color color, double dpiFactor, double x1, double y1, double x2, double y2)
        {
            var brush = _renderCache.GetBrush(color); // Brush is cached inside; no Brush.Dispose() necessary
            var outerPen = GetPen(pen, brush, dpiFactor, canCache: true); // No dispose: pen is cached inside

            _g.DrawLine(outerPen, (float)x1, (float)y1, (float)x2, (float)y2);
        }

        /// <summary>
        /// Plain-width line with a cached brush and a pen cached by width and brush. The dpiFactor
        /// does not change this pen.
        /// </summary>
        public void DrawLine(double penWidth, Color color, double dpiFactor, double x1, double y1, double x2, double y2)
        {
            var brush = _renderCache.GetBrush(color); // brush is cached inside; no Brush.Dispose() required
            var pen = GetPen((float)penWidth, brush, dpiFactor, canCache: true); // pen is cached inside; no Pen.Dispose() required

            _g.DrawLine(pen, (float)x1, (float)y1, (float)x2, (float)y2);
        }

        /// <summary>
        /// A grid line with an explicit colour draws as a Thin border. Without one, it uses the
        /// look's automatic gridline colour and a Hairline pen.
        /// </summary>
        public void DrawLine(SpreadsheetGridLinePen gridLinePen, double dpiFactor, double x1, double y1, double x2, double y2)
        {
            var color = gridLinePen.Color != null ? gridLinePen.Color.GetValueOrDefault() : _renderCache.Control.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.AutomaticGridline, false);
            var pen = gridLinePen.Color != null ? CellBorderPen.Thin : CellBorderPen.Hairline;

            this.DrawLine(pen, color, dpiFactor, x1, y1, x2, y2);
        }

        /// <summary>
        /// Draws a border rectangle with a resource brush, shifting it out by half a DPI unit. For
        /// example, with dpiFactor 1 the delta is 0.5, so x = 10, width = 20 draws from x = 9.5
        /// with width 20.5.
        /// </summary>
        public void DrawRectangle(CellBorderPen pen, SpreadsheetResourceId id, double dpiFactor, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            bool brushIsCached;
            var innerBrush = GetBrush(id, rect, out brushIsCached);

            var outerPen = GetPen(pen, innerBrush, dpiFactor, brushIsCached);

            // inflate for 1/2 pen width so it's an inner border
            var delta = (float)(dpiFactor / 2);

            _g.DrawRectangle(outerPen, (float)x - delta, (float)y - delta, (float)width + delta, (float)height + delta);

            if (!brushIsCached)
            {
                innerBrush.Dispose();
                outerPen.Dispose();
            }
        }
        
        /// <summary>
        /// Same outline shift as the resource overload, but the colour comes from the workbook and
        /// the brush and pen are always cached.
        /// </summary>
        public void DrawRectangle(CellBorderPen pen, WorkbookColorInfo colorInfo, double dpiFactor, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            var color = colorInfo.GetResolvedColorInternal(_renderCache.Workbook, forCellBorder: true);

            var innerBrush = _renderCache.GetBrush(color); // Brush is cached inside; no Brush.Dispose() necessary
            var outerPen = GetPen(pen, innerBrush, dpiFactor, canCache: true); // No dispose: pen is cached inside

            var delta = (float)(dpiFactor / 2);

            _g.DrawRectangle(outerPen, (float)x - delta, (float)y - delta, (float)width + delta, (float)height + delta);
        }

        /// <summary>
        /// Fills a rectangle from a cell fill. Pattern fills are cached with the fill object as the
        /// key, and every other fill gets a brush created and disposed in this call.
        /// </summary>
        public void FillRectangle(CellFill fill, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            var isCached = fill is CellFillPattern;

            var brush = isCached ? (_renderCache.GetCachedResource<Brush>(true, fill) ??
                                    _renderCache.CacheResource<Brush>(true, SpreadsheetUtilities.CreateBrush(fill, rect), fill))
                                 : SpreadsheetUtilities.CreateBrush(fill, rect);

            // A null brush from CreateBrush means nothing is painted.
            if (brush != null)
            {
                _g.FillRectangle(brush, rect);

                if (!isCached)
                {
                    brush.Dispose();
                }
            }
        }

        /// <summary>
        /// Solid fill with the workbook-resolved colour. The brush comes from the render cache and
        /// is not disposed.
        /// </summary>
        public void FillRectangle(WorkbookColorInfo colorInfo, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            var color = colorInfo.GetResolvedColorInternal(_renderCache.Workbook, forCellBorder: true);

            var brush = _renderCache.GetBrush(color); // Brush is cached inside; no Brush.Dispose() necessary

            if (brush != null)
            {
                _g.FillRectangle(brush, rect);
            }
        }

        /// <summary>
        /// Fills with a linear gradient between two resolved colours. When both colour infos
        /// compare equal, it uses a cached solid brush of the near colour instead.
        /// </summary>
        public void FillRectangle(WorkbookColorInfo nearColorInfo, WorkbookColorInfo farColorInfo, bool isHorizontal, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            var isCached = nearColorInfo == farColorInfo;

            var nearColor = nearColorInfo.GetResolvedColorInternal(_renderCache.Workbook, forCellBorder: true);

            // The gradient's rectangle is widened by one pixel on each side. For example, x = 10
            // and width = 20 becomes x = 9 and width = 22, while the fill itself still covers only
            // the original rectangle.
            var brush = isCached ? (Brush)_renderCache.GetBrush(nearColor) // Brush is cached inside; no Brush.Dispose() necessary
                                 : new LinearGradientBrush(System.Drawing.Rectangle.Inflate(rect, 1, 0), 
                                                           nearColor, 
                                                           farColorInfo.GetResolvedColorInternal(_renderCache.Workbook, forCellBorder: true), 
                                                           isHorizontal ? LinearGradientMode.Horizontal : LinearGradientMode.Vertical);

            if (brush != null)
            {
                _g.FillRectangle(brush, rect);

                // Only the per-call gradient brush is disposed. The cached solid brush is shared.
                if (!isCached)
                {
                    brush.Dispose();
                }
            }
        }

        /// <summary>
        /// Tiles the background bitmap into the rectangle. A null image draws nothing, and the
        /// texture brush is disposed by the using block.
        /// </summary>
        public void FillRectangle(SpreadsheetImageBackground image, double x, double y, double width, double height, double rootOffsetX, double rootOffsetY)
        {
            if (image != null)
            {
                var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

                using (var texture = new TextureBrush(image.Bitmap))
                {
                    // Offsetting by the root position keeps the tiled image
                    // lined up across neighbouring cells rather than restarting in each one.
                    texture.TranslateTransform((float)rootOffsetX, (float)rootOffsetY);

                    _g.FillRectangle(texture, rect);
                }
            }
        }

        /// <summary>
        /// Plain fill with a resource brush. The brush is disposed afterwards only if GetBrush
        /// built it for this call.
        /// </summary>
        public void FillRectangle(SpreadsheetResourceId id, double x, double y, double width, double height)
        {
            var rect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());

            bool isCached;
            var brush = GetBrush(id, rect, out isCached);

            _g.FillRectangle(brush, rect);

            if (!isCached)
            {
                brush.Dispose();
            }
        }

        /// <summary>
        /// Fills an outer rectangle using the specified brush, with a hole inside the outer rectangle
        /// </summary>
        /// <param name="id">The id of the brush we'll use to paint the outer rectangle</param>
        /// <param name="x">The x-coordinate of the left side of the outer rectangle</param>
        /// <param name="y">The y-coordinate of the top of the outer rectangle</param>
        /// <param name="width">The width of the outer rectangle</param>
        /// <param name="height">The height of the outer rectangle</param>
        /// <param name="innerClipX">The x-coordinate of the left side of the inner rectangle</param>
        /// <param name="innerClipY">The y-coordinate of the top of the inner rectangle</param>
        /// <param name="innerClipWidth">The width of the inner rectangle</param>
        /// <param name="innerClipHeight">The height of the inner rectangle</param>
        public void FillRectangle(SpreadsheetResourceId id, double x, double y, double width, double height, double innerClipX, double innerClipY, double innerClipWidth, double innerClipHeight)
        {
            var outerRect = new System.Drawing.Rectangle(x.ToSpreadsheetInt(), y.ToSpreadsheetInt(), width.ToSpreadsheetInt(), height.ToSpreadsheetInt());
            
            var innerRect = new System.Drawing.Rectangle(innerClipX.ToSpreadsheetInt(), innerClipY.ToSpreadsheetInt(), innerClipWidth.ToSpreadsheetInt(), innerClipHeight.ToSpreadsheetInt());
            // Clipping the hole to the outer rectangle keeps it inside the fill. For example,
            // outer (0,0,100,20) and inner (90,5,30,10) become the hole (90,5,10,10). When they do
            // not overlap, the hole is empty and the whole rectangle is filled.
            innerRect.Intersect(outerRect);

            bool isCached;
            var brush = GetBrush(id, outerRect, out isCached);

            if (innerRect.IsEmpty)
            {
                _g.FillRectangle(brush, outerRect);
            }
            else
            {
                // The path uses the default alternate fill mode, so the area covered by both
                // rectangles is crossed twice and left unpainted, which makes the hole.
                var regionPath = new GraphicsPath();
                regionPath.AddRectangle(outerRect);
                regionPath.AddRectangle(innerRect);

                _g.FillPath(brush, regionPath);
            }

            if (!isCached)
            {
                brush.Dispose();
            }
        }

        /// <summary>
        /// Returns the brush for a look resource and reports through isCached whether the caller
        /// must dispose it.
        /// </summary>
        private Brush GetBrush(SpreadsheetResourceId id, System.Drawing.Rectangle rect, out bool isCached)
        {
            // A brush is cached only when the look reports one colour for the id; every other
            // brush is built for this call's rectangle and the caller must dispose it whenever
            // isCached comes back false.
            isCached = !SpreadsheetLook.HasTwoColors(id);

            // The cache key is the id alone, so a cached brush keeps the rectangle it was first
            // created with.
            return !isCached ? _renderCache.Control.SpreadsheetLook.CreateBrush(rect, id) // no caching
                             : (_renderCache.GetCachedResource<Brush>(true, id) ??
                                _renderCache.CacheResource<Brush>(true, _renderCache.Control.SpreadsheetLook.CreateBrush(rect, id), id)); // cache it for the next guy
        }

        /// <summary>
        /// Returns a border pen for a border style and brush. When canCache is true it is stored
        /// under the (pen, brush) pair. The dpiFactor is not part of the key, so a cached pen keeps
        /// the factor it was first created with.
        /// </summary>
        private Pen GetPen(CellBorderPen pen, Brush brush, double dpiFactor, bool canCache)
        {
            if (canCache)
            {
                var key = Tuple.Create(pen, brush);

                return _renderCache.GetCachedResource<Pen>(true, key) ??  // get the cached Pen if it exists
                    _renderCache.CacheResource<Pen>(true, SpreadsheetUtilities.CreateBorderPen(pen, brush, dpiFactor), key); // otherwise cache it for the next guy
            }

            // An uncached pen belongs to the caller, who disposes it along with the brush.
            return SpreadsheetUtilities.CreateBorderPen(pen, brush, dpiFactor);
        }

        /// <summary>
        /// Returns a pen of the given width on the brush. When canCache is true it is cached under
        /// the (width, brush) pair, and otherwise it is a new pen the caller disposes.
        /// </summary>
        private Pen GetPen(float penWidth, Brush brush, double dpiFactor, bool canCache)
        {
            if (canCache)
            {
                var key = Tuple.Create(penWidth, brush);

                return _renderCache.GetCachedResource<Pen>(true, key) ??  // get the cached Pen if it exists
                    _renderCache.CacheResource<Pen>(true, new Pen(brush, penWidth), key); // otherwise cache it for the next guy
            }

            return new Pen(brush, penWidth);
        }

        /// <summary>
        /// Half of the logical-to-device pixel factor. For example, a factor of 1.5 gives an
        /// adjustment of 0.75.
        /// </summary>
        public double GetFarPixelAdjustment(Infragistics.PixelConverter dpi)
        {
            return dpi.LogicalToDevicePixelFactor / 2;
        }
    }
}
