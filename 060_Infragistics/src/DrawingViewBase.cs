/*
 * Implements a canvas-style, immediate-mode drawing API on top of the WPF DrawingContext:
 * subclasses override Draw, which OnRender calls with the element's actual size, or which
 * Render(width, height, info) calls to rasterize into a bitmap. Path calls (ResetPath, MoveTo,
 * LineTo, CubicTo, ClosePath) build up one shared PathGeometry held in _path and _figure, which
 * the path-based FillShape overloads and FillGradientShape draw and then discard, so ResetPath
 * must come before MoveTo and MoveTo before any segment. SaveCanvas and RestoreCanvas keep a stack
 * of counters; each translate, rotate or clip push bumps the top counter, and RestoreCanvas pops
 * that many entries off the DrawingContext. Colors arrive as ints converted by ColorUtility, and a
 * color of 0 means no fill or no stroke.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using CefSharp;
using CefSharp.Wpf;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using System.Threading;
using System.Linq;

namespace Infragistics
{
    public class DrawingViewBase : CPViewBase
    {
        #region Members
        /// <summary>
        /// Device-pixel scale factors taken from the composition target; they start at 0 and
        /// EnsureDensity raises any non-positive value to 1.
        /// </summary>
        double _densityX = 0;
        double _densityY = 0;

        /// <summary>
        /// Raised by TriggerRender(true); nothing shown here reads or clears it.
        /// </summary>
        bool _forceRender = false;
        double _lastRenderWidth;
        double _lastRenderHeight;
        /// <summary>
        /// Cached bitmap returned by CreateImage while the requested size still equals _prevBmpW by
        /// _prevBmpH.
        /// </summary>
        WriteableBitmap _bmp = null;
        int _prevBmpW, _prevBmpH;
        /// <summary>
        /// Results of the most recent MeasureText call, read back through MeasuredTextWidth and
        /// MeasuredTextHeight; each call overwrites both.
        /// </summary>
        float _measuredWidth, _measuredHeight;

        /// <summary>
        /// A resize only needs a normal repaint, so Draw runs again with the new ActualWidth and
        /// ActualHeight.
        /// </summary>
        protected override void OnRenderSizeChanged(System.Windows.SizeChangedInfo sizeInfo)
        {
            base.OnRenderSizeChanged(sizeInfo);
            this.TriggerRender(false);
        }

        /// <summary>
        /// The density-scaled size is used only to decide whether to draw; Draw itself receives
        /// ActualWidth and ActualHeight in device-independent units.
        /// </summary>
        protected override void OnRender(DrawingContext dc)
        {
            base.OnRender(dc);
            // Must run before the multiply below, otherwise the initial density of 0 would make
            // every size 0 and nothing would ever draw.
            EnsureDensity();
            double newWidth = this.CurrentWidth * this._densityX;
            double newHeight = this.CurrentHeight * this._densityY;


            // Skips drawing when either side is under one device pixel; for example a CurrentWidth
            // of 0.4 at density 1.5 gives 0.6, so no Draw call is made.
            if (newWidth >= 1 && newHeight >= 1)
            {
                // All drawing helpers reach the WPF DrawingContext through context.Context, so the
                // wrapper is built around the context WPF passes in.
                CanvasContext context = new CanvasContext();
                context.Context = dc;
                this.Draw(context, this.ActualWidth, this.ActualHeight, this.ResolveDrawingInfo());
            }
        }

        public override void Setup()
        {
            
            base.Setup();
            
        } 

        #endregion

        #region Public

        /// <summary>
        /// Base views report no glyph support; subclasses override to change it.
        /// </summary>
        public virtual bool SupportsGlyphs
        {
            get
            {
                return false;
            }
        }
        /// <summary>
        /// Hook for subclasses to hand per-render state to Draw; OnRender passes whatever this
        /// returns, and the base returns null.
        /// </summary>
        public virtual object ResolveDrawingInfo()
        {
            return null;
        }
        /// <summary>
        /// Only schedules a forced repaint; drawing happens later, when WPF next calls OnRender.
        /// </summary>
        public void Render(bool async)
        {
            this.TriggerRender(true);          
        }
        /// <summary>
        /// InvalidateVisual queues an OnRender pass; force additionally raises _forceRender before
        /// that.
        /// </summary>
        public void TriggerRender(bool force)
        {

            if (force)
            {
                _forceRender = true;
            }
            this.InvalidateVisual();
        }
        /// <summary>
        /// Draws off-screen into a DrawingVisual and rasterizes it at 96 DPI; returns null unless
        /// both width and height are positive.
        /// </summary>
        public BitmapSource Render(double width, double height, object info)
        {
            if (width > 0 && height > 0)
            {

                // Create drawing visual
                DrawingVisual drawingVisual = new DrawingVisual();

                // Render to visual
                using (DrawingContext dc = drawingVisual.RenderOpen())
                {
                    this.Draw(new CanvasContext() { Context = dc }, width, height, info);
                    dc.Close();
                }
                // Render visual to bitmap
                Rect bounds = drawingVisual.Drawing != null ? drawingVisual.Drawing.Bounds : Rect.Empty;
                // The bitmap spans from the origin to the drawing's right and bottom edges, so
                // content that overflows the requested size still fits; when nothing was drawn or
                // the extent is under 1 it falls back to the rounded-up request. Example: width
                // 100.2 with an empty drawing gives 101 pixels, while content reaching Right 150.7
                // gives 150.
                int pixelWidth = (bounds.IsEmpty || bounds.Right < 1) ? (int)Math.Ceiling(width) : (int)bounds.Right;
                int pixelHeight = (bounds.IsEmpty || bounds.Bottom < 1) ? (int)Math.Ceiling(height) : (int)bounds.Bottom;
                // At 96 DPI one pixel equals one device-independent unit; the view's screen
                // density is not applied here.
                RenderTargetBitmap renderTargetBitmap = new RenderTargetBitmap(pixelWidth, pixelHeight, 96, 96, PixelFormats.Pbgra32);
                renderTargetBitmap.Render(drawingVisual);
                return renderTargetBitmap;
            }
            else
            {
                return null;
            }
        }
        #endregion


        #region Private Methods

        /// <summary>
        /// Reads the horizontal and vertical scale (M11, M22) of the device transform; for example
        /// 150% display scaling yields 1.5. When the element is not attached to a
        /// PresentationSource the earlier values are kept, and any non-positive value, including
        /// the initial 0, becomes 1 so a detached view draws at 1x.
        /// </summary>
        void EnsureDensity()
        {
            if (PresentationSource.FromVisual(this) != null)
            {
                Matrix m = PresentationSource.FromVisual(this).CompositionTarget.TransformToDevice;
                this._densityX = m.M11;
                this._densityY = m.M22;
            }
            if (_densityX <= 0)
            {
                _densityX = 1;
            }
            if (_densityY <= 0)
            {
                _densityY = 1;
            }
        }

        /// <summary>
        /// Reuses the cached bitmap when the size is unchanged; otherwise allocates a new one whose
        /// DPI is 96 times the density last stored by EnsureDensity, so density 1.5 gives 144 DPI.
        /// </summary>
        public WriteableBitmap CreateImage(int width, int height)
        {
            if (this._bmp != null && width == _prevBmpW && height == _prevBmpH)
            {
                return this._bmp;
            }
            _prevBmpH = height;
            _prevBmpW = width;
            _bmp = null;
            _bmp = new WriteableBitmap(width, height, 96 * this._densityX, 96 * this._densityY, System.Windows.Media.PixelFormats.Pbgra32, null);
            return _bmp;
        }

        /// <summary>
        /// Override point for subclasses; w and h are in device-independent units, and the base
        /// draws nothing.
        /// </summary>
        public virtual void Draw(CanvasContext canvas, double w, double h, object info)
        {

        }

        #region Drawingn COntext Methods

        public void AddShadow(CanvasContext context, int shadowColor, float offsetX, float offsetY, float blur)
        {
            // NA
        }

        /// <summary>
        /// Path-based overloads fill the geometry built by ResetPath/MoveTo/LineTo, defaulting to
        /// butt caps, miter joins and the non-zero fill rule.
        /// </summary>
        public void FillShape(CanvasContext context, int fillColor, int strokeColor, float strokeWidth)
        {
            this.FillShape(context, fillColor, strokeColor, strokeWidth, CPStrokeCap.Butt, CPStrokeJoin.Miter);
        }
        public void FillShape(CanvasContext context, int fillColor, int strokeColor, float strokeWidth, CPStrokeCap cap, CPStrokeJoin join)
        {
            this.FillShape(context, fillColor, strokeColor, strokeWidth, CPFillRule.NonZero, cap, join);
        }
        public void FillShape(CanvasContext context, int fillColor, int strokeColor, float strokeWidth, CPFillRule fillRule, CPStrokeCap cap, CPStrokeJoin join)
        {
            this.FillShape(_path, context, fillColor, strokeColor, strokeWidth, fillRule, cap, join);
            // Dropping the path makes the next ResetPath start a fresh geometry; without this,
            // figures from earlier shapes would be drawn again with the next fill.
            _path = null;
        }
        public void FillShape(Geometry g, CanvasContext context, int fillColor, int strokeColor, float strokeWidth, CPStrokeCap cap, CPStrokeJoin join)
        {
            FillShape(g, context, fillColor, strokeColor, strokeWidth, CPFillRule.NonZero, cap, join);
        }
        /// <summary>
        /// A brush is made only for a non-zero fill color and a pen only for a non-zero stroke
        /// color with positive width; if both stay null DrawGeometry draws nothing. Even-odd
        /// filling is applied by wrapping the geometry in a GeometryGroup, because the base
        /// Geometry type has no fill rule of its own, and only when a fill exists since the rule
        /// affects only filling.
        /// </summary>
        public void FillShape(Geometry g, CanvasContext context, int fillColor, int strokeColor, float strokeWidth, CPFillRule fillRule, CPStrokeCap cap, CPStrokeJoin join)
        {
            Brush brush = null;
            if (fillColor != 0)
            {
                brush = new SolidColorBrush(ColorUtility.ConvertToNative(fillColor));
                if (fillRule == CPFillRule.EvenOdd)
                {
                    g = new GeometryGroup()
                            {
                                FillRule = FillRule.EvenOdd,
                                Children = { g }
                            };
                }
            }
            Pen borderPen = null;
            if (strokeColor != 0 && strokeWidth > 0)
            {
                borderPen = new Pen(new SolidColorBrush(ColorUtility.ConvertToNative(strokeColor)), strokeWidth);
                // Maps the cap onto the pen's start cap: Butt becomes Flat, Round and Square map
                // by name, and any other value leaves the pen default.
                if (cap == CPStrokeCap.Butt)
                {
                    borderPen.StartLineCap = PenLineCap.Flat;
                }
                else if (cap == CPStrokeCap.Round)
                {
                    borderPen.StartLineCap = PenLineCap.Round;
                }
                else if (cap == CPStrokeCap.Square)
                {
                    borderPen.StartLineCap = PenLineCap.Square;
                }

                // Maps the join by name; any other value leaves the pen's default join.
                if (join == CPStrokeJoin.Bevel)
                {
                    borderPen.LineJoin = PenLineJoin.Bevel;
                }
                else if (join == CPStrokeJoin.Miter)
                {
                    borderPen.LineJoin = PenLineJoin.Miter;
                }
                else if (join == CPStrokeJoin.Round)
                {
                    borderPen.LineJoin = PenLineJoin.Round;
                }

            }

            context.Context.DrawGeometry(brush, borderPen, g);
        }
        /// <summary>
        /// Gradient stops and start/end points are given as percentages and divided by 100 into the
        /// brush's relative 0..1 space. The shape is the current shared path, filled with no pen
        /// and then discarded like in FillShape.
        /// </summary>
        public void FillGradientShape(CanvasContext context, CPLinearGradientBrush brush, float width, float height)
        {

            LinearGradientBrush linear = new LinearGradientBrush();
            linear.GradientStops = new GradientStopCollection();
            for (int i = 0; i < brush.Stops.Count; i++)
            {
                int c = (int)brush.Colors[i];
                // Float division, so a stop of 25 becomes 0.25 along the gradient axis.
                double pos = (((float)brush.Stops[i] / 100));
                linear.GradientStops.Add(new GradientStop(ColorUtility.ConvertToNative(c), pos));
            }
            linear.StartPoint = new Point((double)(brush.Start.X / 100), (double)(brush.Start.Y / 100));
            linear.EndPoint = new Point((double)(brush.End.X / 100), (double)(brush.End.Y / 100));
            context.Context.DrawGeometry(linear, null, _path);
            _path = null;
        }
        /// <summary>
        /// The bitmap is scaled to fill the w by h rectangle at (x, y).
        /// </summary>
        public void DrawImage(CanvasContext canvas, BitmapSource bmp, float x, float y, float w, float h)
        {
            canvas.Context.DrawImage(bmp, new Rect(x, y, w, h));
        }

        /// <summary>
        /// Builds a one-segment open path and strokes it; fill color 0 means no brush is created.
        /// </summary>
        public void DrawLine(CanvasContext context, float x1, float y1, float x2, float y2, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            MoveTo(context, x1, y1);
            LineTo(context, x2, y2);
            FillShape(context, 0, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }
        /// <summary>
        /// Two connected segments stroked as one open path, so the corner at (x2, y2) uses the
        /// pen's join.
        /// </summary>
        public void DrawComplexLine(CanvasContext context, float x1, float y1, float x2, float y2, float x3, float y3, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            MoveTo(context, x1, y1);
            LineTo(context, x2, y2);
            LineTo(context, x3, y3);
            FillShape(context, 0, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }

        /// <summary>
        /// Negative sizes are clamped to 0 because the WPF Rect constructor throws on a negative
        /// width or height.
        /// </summary>
        public void DrawRect(CanvasContext context, float x, float y, float w, float h, int fillColor, int strokeColor, float strokeWidth)
        {
            RectangleGeometry rect = new RectangleGeometry(new Rect(x, y, Math.Max(0, w), Math.Max(0, h)));
            FillShape(rect, context, fillColor, strokeColor, strokeWidth, CPStrokeCap.Butt, CPStrokeJoin.Miter);
        }
        /// <summary>
        /// r is used as both corner radii, giving circular corners.
        /// </summary>
        public void DrawRoundedRect(CanvasContext context, float x, float y, float w, float h, float r, int fillColor, int strokeColor, float strokeWidth)
        {
            RectangleGeometry rect = new RectangleGeometry(new Rect(x, y, Math.Max(0, w), Math.Max(0, h)), r, r);
            FillShape(rect, context, fillColor, strokeColor, strokeWidth, CPStrokeCap.Butt, CPStrokeJoin.Miter);
        }
        /// <summary>
        /// Four points joined and closed into a quadrilateral, filled and stroked through the
        /// shared path.
        /// </summary>
        public virtual void DrawCustomShape(CanvasContext context, float x1, float y1, float x2, float y2, float x3, float y3, float x4, float y4, int fillColor, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            MoveTo(context, x1, y1);
            LineTo(context, x2, y2);
            LineTo(context, x3, y3);
            LineTo(context, x4, y4);
            ClosePath(context);
            FillShape(context, fillColor, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }
        /// <summary>
        /// (x, y) is the center, not a corner; both radii equal radius.
        /// </summary>
        public void DrawCircle(CanvasContext context, float x, float y, float radius, int fillColor, int strokeColor, float strokeWidth)
        {

            EllipseGeometry circle = new EllipseGeometry(new Point(x, y), radius, radius);

            FillShape(circle, context, fillColor, strokeColor, strokeWidth, CPStrokeCap.Butt, CPStrokeJoin.Miter);
        }

        /// <summary>
        /// The ellipse is inscribed in the box spanned by the two points; Rect built from two
        /// points orders them, so the corners may be given in any order.
        /// </summary>
        public void DrawEllipse(CanvasContext context, float x1, float y1, float x2, float y2, int fillColor, int strokeColor, float strokeWidth)
        {
            EllipseGeometry circle = new EllipseGeometry(new Rect(new Point(x1, y1), new Point(x2, y2)));
            FillShape(circle, context, fillColor, strokeColor, strokeWidth, CPStrokeCap.Butt, CPStrokeJoin.Miter);
        }
        /// <summary>
        /// Draws an annular sector: the outer arc runs clockwise from the start angle to the end
        /// angle, a line goes in to the inner radius, the inner arc runs back counterclockwise, and
        /// the figure closes. The base radius is half the smaller side. Example: x = y = 0, w = h =
        /// 100, outerExtent 1, innerExtent 0.5 gives center (50, 50), outer radius 50 and inner
        /// radius 25.
        /// </summary>
        public void DrawSlice(CanvasContext context, float x, float y, float w, float h, float startDegrees, float endDegrees, float innerExtent, float outerExtent, int fillColor, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            float radius = Math.Min(w, h) / 2;
            float centerX = x + w / 2;
            float centerY = y + h / 2;
            float startRad = CPMathUtility.ConvertDegreesToRadians(startDegrees);
            float endRad = CPMathUtility.ConvertDegreesToRadians(endDegrees);
            float outerRadius = radius * outerExtent;
            float innerRadius = radius * innerExtent;
            // Chooses the long way round for sweeps of 180 degrees or more; start 0 and end 270
            // sets the flag, start 0 and end 90 does not.
            bool isLargeSlice = endDegrees - startDegrees >= 180;

            float startX = CPMathUtility.TranslateX(centerX, radius * outerExtent, startRad);
            float startY = CPMathUtility.TranslateY(centerY, radius * outerExtent, startRad);
            this.MoveTo(context, startX, startY);

            float endX1 = CPMathUtility.TranslateX(centerX, radius * outerExtent, endRad);
            float endY1 = CPMathUtility.TranslateY(centerY, radius * outerExtent, endRad);
            // Arcs are appended to _figure directly, relying on the MoveTo just above having
            // created the current figure.
            this._figure.Segments.Add(new ArcSegment(new Point(endX1, endY1), new Size(outerRadius, outerRadius), 0, isLargeSlice, SweepDirection.Clockwise, true));

            float endX = CPMathUtility.TranslateX(centerX, innerRadius, endRad);
            float endY = CPMathUtility.TranslateY(centerY, innerRadius, endRad);
            this.LineTo(context, endX, endY);

            float startX2 = CPMathUtility.TranslateX(centerX, innerRadius, startRad);
            float startY2 = CPMathUtility.TranslateY(centerY, innerRadius, startRad);
            // Reversing direction on the inner arc makes the outline trace around the ring; with
            // innerExtent 0 both inner points are the center, so the shape becomes a pie wedge.
            this._figure.Segments.Add(new ArcSegment(new Point(startX2, startY2), new Size(innerRadius, innerRadius), 0, isLargeSlice, SweepDirection.Counterclockwise, true));


            this.ClosePath(context);
            FillShape(context, fillColor, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }
        /// <summary>
        /// Centers the text in a w by h box at the origin; for a 100-wide box and a 40-wide text
        /// the left edge lands at 30.
        /// </summary>
        public void DrawText(CanvasContext context, String text, float w, float h, int textColor, String font, float fontSize)
        {
            FormattedText ft = this.GetText(text, textColor, fontSize, font);
            double x = ft.Width;
            double y = ft.Height;
            DrawText(context, (float)(w / 2 - x / 2), (float)(h / 2 - y / 2), ft);
        }

        /// <summary>
        /// Draws the text with its top-left corner at (x, y).
        /// </summary>
        public void DrawText(CanvasContext context, String text, float x, float y, float w, float h, int textColor, String font, float fontSize)
        {
            DrawTextNative(context, x, y, text, textColor, fontSize, font);

        }
        /// <summary>
        /// Stores its result in fields instead of returning it, so callers read MeasuredTextWidth
        /// and MeasuredTextHeight right after the call. A lone space is measured as a bar because
        /// FormattedText.Width leaves out trailing whitespace and a single space would otherwise
        /// report zero width.
        /// </summary>
        public void MeasureText(String text, String fontName, float fontSize)
        {
            if (text == " ")
            {
                text = "|";
            }
            FormattedText ft = new FormattedText(
               text,
               System.Globalization.CultureInfo.CurrentCulture,
               FlowDirection.LeftToRight,
               NativeUIUtility.Utility().ResolveNativeTypeface(fontName),
               fontSize,
               null);
            _measuredWidth = (float)ft.Width;
            _measuredHeight = (float)ft.Height;


        }
        /// <summary>
        /// Draws the text with its top-left corner at (x, y) through GetText; subclasses may
        /// override.
        /// </summary>
        public virtual void DrawText(CanvasContext context, String text, float x, float y, float baseLine, float textHeight, int textColor, int strokeWidth, int strokeColor, String font, float fontSize)
        {

            FormattedText ft = this.GetText(text, textColor, fontSize, font);
            DrawText(context, x, y, ft);

        }
        /// <summary>
        /// Shared private route by which the coordinate-based overloads build and draw formatted
        /// text.
        /// </summary>
        void DrawTextNative(CanvasContext context, float x, float y, String text, int textColor, float fontSize, String font)
        {
            FormattedText ft = this.GetText(text, textColor, fontSize, font);
            DrawText(context, x, y, ft);

        }
        void DrawText(CanvasContext context, float x, float y, FormattedText text)
        {
            context.Context.DrawText(text, new Point(x, y));
        }

        /// <summary>
        /// Builds left-to-right text in the current culture with a typeface resolved from the font
        /// name and a solid brush from the int color.
        /// </summary>
        FormattedText GetText(string text, int textColor, float fontSize, string font)
        {
            return new FormattedText(
             text,
             System.Globalization.CultureInfo.CurrentCulture,
             FlowDirection.LeftToRight,
             NativeUIUtility.Utility().ResolveNativeTypeface(font),
             fontSize,
             new SolidColorBrush(ColorUtility.ConvertToNative(textColor)));
        }


        /// <summary>
        /// For rotated text the origin is moved to (x - fontHeight, y) and the canvas rotated about
        /// it, so the text is drawn at (0, 0) in the rotated frame; the Save/Restore pair pops both
        /// transforms afterward.
        /// </summary>
        public virtual void DrawText(CanvasContext context, float x, float y, float degrees, String text, int color, float fontSize, String fontName, float fontHeight)
        {
            this.SaveCanvas(context);
            if (degrees != 0)
            {
                this.TranslateCanvas(context, x - fontHeight, y);
                this.RotateCanvas(context, CPMathUtility.ConvertDegreesToRadians(degrees));
                this.DrawTextNative(context, 0, 0, text, color, fontSize, fontName);
            }
            else
            {
                this.DrawTextNative(context, x, y, text, color, fontSize, fontName);
            }

            this.RestoreCanvas(context);
        }
        public float GetTextBaseline(String text, String fontName, float fontSize)
        {
            return 0;

        }
        /// <summary>
        /// Counts the clip against the innermost SaveCanvas so RestoreCanvas pops it; with no open
        /// save the clip is not counted and stays on the context.
        /// </summary>
        public void ClipCanvas(CanvasContext context, float x, float y, float width, float height)
        {
            if (stack != null && stack.Count > 0)
            {
                stack[stack.Count - 1] = stack[stack.Count - 1] + 1;
            }
            context.Context.PushClip(new RectangleGeometry(new Rect(x, y, width, height)));
        }

        public float MeasuredTextWidth
        {
            get
            {
                return _measuredWidth;
            }
        }

        public float MeasuredTextHeight
        {
            get
            {
                return _measuredHeight;
            }
        }


        #endregion



        #region Path/ Fill Shape

        /// <summary>
        /// Shared path state: _path gathers every figure of the shape being built, and _figure is
        /// the figure that receives new segments.
        /// </summary>
        PathGeometry _path;
        PathFigure _figure;
        /// <summary>
        /// Creates a geometry only when none exists; since every fill clears _path, a new shape
        /// starts empty, but calling this twice without a fill keeps the figures already added.
        /// </summary>
        public void ResetPath(CanvasContext canvas)
        {
            if (_path == null)
            {
                this._path = new PathGeometry();
                this._path.FillRule = FillRule.Nonzero;
                this._path.Figures = new PathFigureCollection();
            }

        }
        /// <summary>
        /// Closing the current figure adds the edge back to its start point, which matters for the
        /// stroke.
        /// </summary>
        public void ClosePath(CanvasContext canvas)
        {
            this._figure.IsClosed = true;

        }
        /// <summary>
        /// Starts a new subpath; _path must already exist, so ResetPath has to run first, and every
        /// later LineTo, CubicTo or arc goes into this figure.
        /// </summary>
        public void MoveTo(CanvasContext canvas, float x, float y)
        {
            this._figure = new PathFigure();
            this._figure.IsClosed = false;
            this._figure.Segments = new PathSegmentCollection();
            this._path.Figures.Add(this._figure);
            this._figure.StartPoint = new Point(x, y);
        }
        public void LineTo(CanvasContext canvas, float x, float y)
        {

            // IsSmoothJoin marks the join with the previous segment as not a corner when stroked.
            LineSegment line = new LineSegment(new Point(x, y), true);
            line.IsSmoothJoin = true;
            this._figure.Segments.Add(line);
        }
        /// <summary>
        /// Two control points followed by the end point, stroked like any other segment.
        /// </summary>
        public void CubicTo(CanvasContext canvas, float x0, float y0, float x1, float y1, float x2, float y2)
        {
            this._figure.Segments.Add(new BezierSegment(new Point(x0, y0), new Point(x1, y1), new Point(x2, y2), true));
        }

        #endregion
        #region Transaction Management



        public DrawingViewBase(string contextId)
            : base(contextId)
        {

        }
        /// <summary>
        /// Opens a new save level with a push count of 0, creating the list on first use.
        /// </summary>
        public virtual void SaveCanvas(CanvasContext canvas)
        {
            if (stack == null)
                stack = new List<int>();
            stack.Add(0);
        }
        /// <summary>
        /// One counter per open SaveCanvas, holding how many transforms or clips were pushed on the
        /// DrawingContext since that save.
        /// </summary>
        List<int> stack;
        /// <summary>
        /// Pops exactly as many entries as were counted for the innermost save; for example save,
        /// translate, rotate gives 2 and two Pop calls. Without a matching SaveCanvas the list is
        /// null or empty and this throws.
        /// </summary>
        public virtual void RestoreCanvas(CanvasContext canvas)
        {
            int num = stack[stack.Count - 1];
            for (int i = 0; i < num; i++)
            {
                canvas.Context.Pop();
            }
            stack.RemoveAt(stack.Count - 1);
        }
        /// <summary>
        /// Counted against the innermost save so RestoreCanvas undoes it.
        /// </summary>
        public virtual void TranslateCanvas(CanvasContext canvas, float x, float y)
        {
            if (stack != null && stack.Count > 0)
            {
                stack[stack.Count - 1] = stack[stack.Count - 1] + 1;
            }
            canvas.Context.PushTransform(new TranslateTransform((double)x, (double)y));
        }
        public virtual void RotateCanvas(CanvasContext canvas, float radians)
        {
            if (stack != null && stack.Count > 0)
            {
                stack[stack.Count - 1] = stack[stack.Count - 1] + 1;
            }
            // RotateTransform takes degrees, so the radians are converted back; the rotation is
            // about the current origin, which is why callers translate first.
            canvas.Context.PushTransform(new RotateTransform(CPMathUtility.ConvertRadiansToDegrees(radians)));
        }
        public void Lock()
        {
            //NA
        }
        public void Unlock()
        {
            //NA
        }
        #endregion



        /// <summary>
        /// Joins the points of the parallel arrays in order; x.Length drives the loop, so y must be
        /// at least as long, and an empty x array fails at x[0].
        /// </summary>
        public void DrawCustomShape(CanvasContext context, float[] x, float[] y, Boolean closePath, int fillColor, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            int arrayLength = x.Length;
            this.MoveTo(context, x[0], y[0]);
            for (int i = 1; i < arrayLength; i++)
            {
                this.LineTo(context, x[i], y[i]);

            }
            if (closePath)
            {
                this.ClosePath(context);
            }
            this.FillShape(context, fillColor, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }

        /// <summary>
        /// Outline runs from (x1, y1) to (x2, y2), then to (bx1, by1), then along a
        /// counterclockwise arc of the given radius to (bx2, by2), and closes back to the start;
        /// the large-arc flag is set when the angle span reaches 180.
        /// </summary>
        public virtual void DrawCustomPolarShape(CanvasContext context,
            float centerX, float centerY,
            float x1, float y1,
            float x2, float y2,
            float bx1, float by1,
            float bx2, float by2,
            float radius,
            float startAngle, float endAngle,
            int fillColor,
            int strokeColor, float strokeWidth)
        {

            this.SaveCanvas(context);
            this.ResetPath(context);
            this.MoveTo(context, x1, y1);
            this.LineTo(context, x2, y2);
            this.LineTo(context, bx1, by1);
            ArcSegment arcTo = new ArcSegment(new Point(bx2, by2),
                new Size((double)radius, (double)radius), 0,
                endAngle - startAngle >= 180.0f, SweepDirection.Counterclockwise, true);
            this._figure.Segments.Add(arcTo);
            this.ClosePath(context);
            this.FillShape(context, fillColor, strokeColor, strokeWidth);
           this.RestoreCanvas(context);
        }
        /// <summary>
        /// Same outline as DrawCustomPolarShape except the first edge is a cubic curve through the
        /// two control points.
        /// </summary>
        public virtual void DrawSplineAreaWithCurvedBase(CanvasContext context,
            float centerX, float centerY,
            float x1, float y1,
            float x2, float y2,
            float cx1, float cy1,
            float cx2, float cy2,
            float bx1, float by1,
            float bx2, float by2,
            float radius,
           float startAngle, float endAngle,
            int fillColor,
            int strokeColor, float strokeWidth)
        {
            this.SaveCanvas(context);
            this.ResetPath(context);
            this.MoveTo(context, x1, y1);
            this.CubicTo(context, cx1, cy1, cx2, cy2, x2, y2);
            this.LineTo(context, bx1, by1);
            ArcSegment arcTo = new ArcSegment(new Point(bx2, by2),
                new Size((double)radius, (double)radius), 0,
                endAngle - startAngle >= 180.0f, SweepDirection.Counterclockwise, true);
            this._figure.Segments.Add(arcTo);
            this.ClosePath(context);
            this.FillShape(context, fillColor, strokeColor, strokeWidth);
            this.RestoreCanvas(context);
        }
        /// <summary>
        /// Stroke-only cubic curve; fill color 0 means no brush.
        /// </summary>
        public virtual void DrawCurve(CanvasContext context, float x1, float y1, float x2, float y2, float cx1, float cy1, float cx2, float cy2, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            MoveTo(context, x1, y1);
            CubicTo(context, cx1, cy1, cx2, cy2, x2, y2);
            FillShape(context, 0, strokeColor, strokeWidth);
           RestoreCanvas(context);
        }

        /// <summary>
        /// Two cubic edges joined by straight lines into one closed, filled shape: curve to (x2,
        /// y2), line to (x3, y3), curve to (x4, y4), then closed.
        /// </summary>
        public virtual void DrawCustomCurvedShape(CanvasContext context,
            float x1, float y1,
            float x2, float y2,
            float cx1, float cy1,
            float cx2, float cy2,
            float x3, float y3,
            float x4, float y4,
            float cx3, float cy3,
            float cx4, float cy4,
            int fillColor, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            this.MoveTo(context, x1, y1);
            this.CubicTo(context, cx1, cy1, cx2, cy2, x2, y2);
            this.LineTo(context, x3, y3);
            this.CubicTo(context, cx3, cy3, cx4, cy4, x4, y4);
            this.ClosePath(context);
            this.FillShape(context, fillColor, strokeColor, strokeWidth);
            RestoreCanvas(context);
        }
        /// <summary>
        /// Six points joined and closed into one filled polygon.
        /// </summary>
        public virtual void DrawCustomShape(CanvasContext context, float x1, float y1, float x2, float y2, float x3, float y3, float x4, float y4, float x5, float y5, float x6, float y6, int fillColor, int strokeColor, float strokeWidth)
        {
            SaveCanvas(context);
            ResetPath(context);
            this.MoveTo(context, x1, y1);
            this.LineTo(context, x2, y2);
            this.LineTo(context, x3, y3);
            this.LineTo(context, x4, y4);
            this.LineTo(context, x5, y5);
            this.LineTo(context, x6, y6);
            this.ClosePath(context);
            this.FillShape(context, fillColor, strokeColor, strokeWidth);

            RestoreCanvas(context);
        }

        /// <summary>
        /// Each character's angular span is 2·asin(width / (2·radius)), the angle its width
        /// subtends as a chord; the spans are summed and the run starts half the total before angle
        /// so the text is centered on it, each character sitting at the middle of its own span.
        /// Example: radius 100 and character width 10 give about 0.1 radians each, so three
        /// characters sit at angle - 0.1, angle and angle + 0.1. Clockwise flips the direction and
        /// the slant; a character wider than the diameter makes asin return NaN.
        /// </summary>
        public virtual void DrawCenteredArcText(CanvasContext canvas, float centerX, float centerY, string text, float radius, float angle, int color, string fontName, float fontSize, bool clockwise)
        {
            int textLen = text.Length;
            CPList chordLens = new CPList();
            float dir = clockwise ? -1 : 1;
            float slantAngle = clockwise ? -(float)Math.PI / 2 : (float)Math.PI / 2;
            float totalLen = 0;
            for (int i = 0; i < textLen; i++)
            {
                string c = text[i].ToString();
                this.MeasureText(c, fontName, fontSize);
                float charWidth = MeasuredTextWidth;
                float chordLen = (float)(2 * (Math.Asin(charWidth / (2 * radius))));
                chordLens.Add(chordLen);
                totalLen += chordLen;
            }
            float charAngle = angle - (dir * totalLen) / 2;
            for (int i = 0; i < textLen; i++)
            {
                string c = text[i].ToString();
                charAngle += dir * (float)(chordLens[i]) / 2;
                this.DrawCenteredCharacter(canvas, centerX, centerY, c, radius, charAngle, color, fontName, fontSize, charAngle + slantAngle);
                charAngle += dir * (float)(chordLens[i]) / 2;
            }
        }

        public virtual void DrawCenteredCharacter(CanvasContext canvas, float centerX, float centerY, string text, float radius, float angle, int color, string fontName, float fontSize, float slantAngle)
        {
            // Angles follow math convention, so the sine term is subtracted because screen y grows
            // downward.
            float x = centerX + radius * (float)Math.Cos(angle);
            float y = centerY - radius * (float)Math.Sin(angle);
            this.SaveCanvas(canvas);
            FormattedText ft = this.GetText(text, color, fontSize, fontName);
            double textWidth = ft.Width;
            double textHeight = ft.Height;
            this.TranslateCanvas(canvas, x, y);
            // Negated because a positive screen rotation turns clockwise, the opposite of the
            // math-convention angle used here.
            this.RotateCanvas(canvas, -slantAngle);
            // Shifting by half the width and then drawing at -height puts the glyph box centered
            // on the circle point on both axes; for a height of 20 the box spans -10 to +10.
            this.TranslateCanvas(canvas, (float)-textWidth / 2, (float)textHeight / 2);
            this.DrawText(canvas, 0, (float)-textHeight, ft);
           this.RestoreCanvas(canvas);
        }

        /// <summary>
        /// Unlike MeasureText this returns the size directly, counts trailing whitespace in the
        /// width and leaves the measured fields untouched.
        /// </summary>
        public virtual NativeSize MeasureTextIgnoreBaseline(string text, string fontName, float fontSize)
        {
            FormattedText ft = new FormattedText(
                text,
                System.Globalization.CultureInfo.CurrentCulture,
                FlowDirection.LeftToRight,
                NativeUIUtility.Utility().ResolveNativeTypeface(fontName),
                fontSize,
                null);
            return new NativeSize((float)ft.WidthIncludingTrailingWhitespace, (float)ft.Height);

        }



        /// <summary>
        /// Turns the center and radius into a bounding square, e.g. center (100, 100) and radius 50
        /// give a 100-wide square at (50, 50), then draws a slice up to 359.9 degrees because a
        /// full 360 would make the arc's start and end points coincide and the arc would draw
        /// nothing.
        /// </summary>
        public virtual void DrawHollowCircle(CanvasContext context, float centerX, float centerY, float radius, float innerExtent,
            float outerExtent, int fillColor, int strokeColor, float strokeWidth)
        {
            float diameter = radius * 2;
            float corner1X = centerX - radius;
            float corner1Y = centerY - radius;
            if (strokeWidth == 0)
            {
                DrawSlice(context, corner1X, corner1Y, diameter, diameter, 0, 359.9f, innerExtent, outerExtent, fillColor, strokeColor, 0);
            }
            else
            {
                DrawSlice(context, corner1X, corner1Y, diameter, diameter, 0, 359.9f, innerExtent, outerExtent, fillColor, strokeColor, strokeWidth);
            }
        }
        #endregion



    }
}
