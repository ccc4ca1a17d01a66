/*
 * Wraps an IRenderer so drawing code can issue shapes, text, images, transforms and clipping
 * without first checking that a renderer exists. Each wrapper returns early when no renderer is
 * set, and queries then give null or NaN. The data object passed to the constructor is attached to
 * the renderer, and ShouldRender is true only while a renderer holding data exists and
 * SuppressRender is off. The context also carries the hosting container, announced through
 * ContainerProvided, and a bitmap whose region is rebuilt lazily when marked dirty. Its
 * text-measurement helpers cache their results on each TextBlock, keyed by the current font.
 */
using Infragistics.Portable;
using Infragistics.Portable.Components;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Graphics.Shapes;
using Infragistics.Portable.Runtime;
using Infragistics.Win.DataVisualization;
using System;
using System.ComponentModel;

namespace Infragistics
{
    internal class RenderingContext
	{
        IRenderer _renderer;

        [Weak]
        ComponentContainer _container;

        /// <summary>
        /// Swaps the renderer without assigning Data, unlike the constructor. ShouldRender then
        /// depends on whatever Data the new renderer already holds.
        /// </summary>
        public void UpdateRenderer(IRenderer renderer)
        {
            _renderer = renderer;
        }

        public bool Displayed { get; set; }

		/// <summary>
		/// renderer may be null; the context stays usable and every wrapper call becomes a no-op.
		/// </summary>
		public RenderingContext(IRenderer renderer, object data)
		{
            _renderer = renderer;
            if (_renderer != null)
            {
               _renderer.Data = data; 
            }
		}

		public event EventHandler<EventArgs> ContainerProvided;
		public ComponentContainer Container
		{
			get { return _container; }
			// ContainerProvided fires on every non-null assignment, including a repeated
			// assignment of the same container, and only when a handler is attached. Setting null
			// clears the container without raising the event.
			set
			{
				_container = value;
				if (ContainerProvided != null && _container != null)
				{
					ContainerProvided(this, new EventArgs());
				}
			}
		}

		public object Bitmap { get; set; }

        public bool IsRegionDirty { get; set; }

        private System.Drawing.Region _bitmapRegion = null;
        /// <summary>
        /// The region is rebuilt only while IsRegionDirty is true: the old region is disposed, a
        /// new one is built from Bitmap, and the flag is cleared, so later reads reuse one
        /// instance. If Bitmap is not a System.Drawing.Bitmap, the as-cast passes null to
        /// CreationRegionFromBitmap. This context owns the returned region and disposes it on the
        /// next rebuild, so callers should neither dispose it nor keep it across a rebuild.
        /// </summary>
        public System.Drawing.Region Region
        {
            get
            {
                if (this.IsRegionDirty)
                {
                    if (_bitmapRegion != null)
                        _bitmapRegion.Dispose();
                        
                    _bitmapRegion = RendererUtilities.CreationRegionFromBitmap(this.Bitmap as System.Drawing.Bitmap);
                    this.IsRegionDirty = false;
                }

                return _bitmapRegion;
            }
        }

        public object GetUnderlyingContext()
        {
            if (_renderer == null)
                return null;

            return _renderer.GetUnderlyingContext();
        }

        public bool ShouldRender
        {
            get
            {
                if	(SuppressRender)
					return false;
				return _renderer != null && _renderer.Data != null;
            }
        }

        public bool SkipInitialClear { get; set; }

        public object Target { get; set; }

        public bool IsGPU { get; set; }


        public System.Action EnsureDirty { get; set; }

        public IRenderer Renderer { get { return _renderer; } }

        public bool SuppressRender { get; set; }
        #region wrapper funcs for IRenderer

        public void RenderRectangle(Rectangle rectangle)
        {
            if (_renderer == null)
                return;
            _renderer.RenderRectangle(rectangle);
        }

        public void RenderPath(Path path)
        {
            if (_renderer == null)
                return;
            _renderer.RenderPath(path);
        }

        public void RenderGeometry(Geometry geometry)
        {
            if (_renderer == null)
                return;
            _renderer.RenderGeometry(geometry);
        }

        public void RenderTextBlock(Portable.Components.UI.Controls.TextBlock tb)
        {
            if (_renderer == null)
                return;
            _renderer.RenderTextBlock(tb);
        }

        public void RenderTextBlockInRect(Infragistics.Portable.Components.UI.Controls.TextBlock tb, Portable.Rect rect)
        {
            if (_renderer == null)
                return;
            _renderer.RenderTextBlockInRect(tb, rect);
        }

        public void RenderPolygon(Polygon polygon)
        {
            if (_renderer == null)
                return;
            _renderer.RenderPolygon(polygon);
        }

        public void RenderPolyline(Polyline polyline)
        {
            if (_renderer == null)
                return;
            _renderer.RenderPolyline(polyline);
        }

        public void RenderContentControl(Portable.Components.Data.DataTemplateRenderInfo info, Portable.Components.UI.ContentControl marker)
        {
            if (_renderer == null)
                return;
            _renderer.RenderContentControl(info, marker);

        }

        public void ApplyTransform(Transform transform)
        {
            if (_renderer == null)
                return;
            _renderer.ApplyTransform(transform);

        }

        public void RenderLine(Line line)
        {
            if (_renderer == null)
                return;
            _renderer.RenderLine(line);
        }

        /// <summary>
        /// With no renderer, Save and Restore are both no-ops, so a Save/Restore pair around other
        /// calls does nothing either way.
        /// </summary>
        public void Save()
        {
            if (_renderer == null)
                return;
            _renderer.Save();
        }

        public void Restore()
        {
            if (_renderer == null)
                return;
            _renderer.Restore();
        }

        public void SetRectangleClip(Portable.Rect clipRectangle)
        {
            if (_renderer == null)
                return;
            _renderer.SetRectangleClip(clipRectangle);
        }

        public void Scale(double x, double y)
        {
            if (_renderer == null)
                return;
            _renderer.Scale(x, y);
        }

        public void Translate(double x, double y)
        {
            if (_renderer == null)
                return;
            _renderer.Translate(x, y);
        }

        public void ClearRectangle(double left, double top, double width, double height)
        {
            if (_renderer == null)
                return;
            _renderer.ClearRectangle(left, top, width, height);
        }

        public void DrawImage(object image, double opacity, double sourceLeft, double sourceTop, double sourceWidth, double sourceHeight, double left, double top, double width, double height)
        {
            if (_renderer == null)
                return;
            _renderer.DrawImage(image, opacity, sourceLeft, sourceTop, sourceWidth, sourceHeight, left, top, width, height);
        }

        public void DrawImage(object image, double opacity, double left, double top, double width, double height)
        {
            if (_renderer == null)
                return;
            _renderer.DrawImage(image, opacity, left, top, width, height);
        }
        public int[] GetPixelAt(int x, int y)
        {
            if (_renderer == null)
                return null;
            return _renderer.GetPixelAt(x, y);
        }
        public string GetFont()
        {
            if (_renderer == null)
                return null;
            return _renderer.GetFont();
        }
        public FontInfo GetFontInfo( )
        {
            if (_renderer == null)
                return null;
            return _renderer.GetFontInfo();
        }
        public void SetFont(string font)
        {
            if (_renderer == null)
                return;
            _renderer.SetFont(font);
        }

        public void SetFontInfo(FontInfo fontInfo)
        {
            if (_renderer == null)
                return;
            _renderer.SetFontInfo(fontInfo);
        }

        /// <summary>
        /// Returns NaN without a renderer, which carries through later arithmetic rather than
        /// posing as a real width of 0.
        /// </summary>
        public double MeasureTextWidth(string text)
        {
            if (_renderer == null)
                return double.NaN;
            return _renderer.MeasureTextWidth(text);
        }

        /// <summary>
        /// Looks up metrics already cached on the text block before measuring. The cache key is the
        /// FontInfo object plus its VersionNumber, or, when the renderer has no FontInfo, the font
        /// string with version 0. A changed version forces a new measurement, and that result is
        /// stored back on the block. fallbackHeight and normalizeMargin are not part of the key, so
        /// a cached entry is returned whatever those arguments are, including one stored by
        /// MeasureTextBlockWidth.
        /// </summary>
        public Infragistics.Portable.Components.UI.Controls.TextFontMetrics MeasureTextBlockSize(Infragistics.Portable.Components.UI.Controls.TextBlock text, double fallbackHeight, bool normalizeMargin)
        {
            if (_renderer == null)
                return null;

            object fontInfo = _renderer.GetFontInfo();
            int fontInfoVersion = 0;

            if (fontInfo == null)
                fontInfo = _renderer.GetFont();
            else
                fontInfoVersion = ((FontInfo)fontInfo).VersionNumber;

            var fontMetrics = text.GetHistoricalMetrics(fontInfo, fontInfoVersion);
            if (fontMetrics != null)
            {
                return fontMetrics;
            }

            var metrics = _renderer.MeasureTextSize(text.Text, fallbackHeight, normalizeMargin);

            text.SetHistoricalMetrics(fontInfo, fontInfoVersion, metrics);

            return metrics;
        }

        /// <summary>
        /// Shares the TextBlock cache with MeasureTextBlockSize and returns only the width. On a
        /// miss it measures with a NaN fallback height and normalized margins and stores the full
        /// metrics, which later MeasureTextBlockSize calls with the same font will reuse.
        /// </summary>
        public double MeasureTextBlockWidth(Infragistics.Portable.Components.UI.Controls.TextBlock text)
        {
            if (_renderer == null)
                return double.NaN;

            object fontInfo = _renderer.GetFontInfo();
            int fontInfoVersion = 0;

            if (fontInfo == null)
                fontInfo = _renderer.GetFont();
            else
                fontInfoVersion = ((FontInfo)fontInfo).VersionNumber;

            var fontMetrics = text.GetHistoricalMetrics(fontInfo, fontInfoVersion);
            if (fontMetrics != null)
            {
                return fontMetrics.Width;
            }

            var metrics = _renderer.MeasureTextSize(text.Text,double.NaN, true);

            text.SetHistoricalMetrics(fontInfo, fontInfoVersion, metrics);

            return metrics.Width;
        }

        public void SetOpacity(double p)
        {
            if (_renderer == null)
                return;
            _renderer.SetOpacity(p);
        }

        /// <summary>
        /// A null style is also a no-op, so the renderer's ApplyStyle never receives null.
        /// </summary>
        public void ApplyStyle(Shape shape, Portable.Components.UI.Style style)
        {
            if (_renderer == null || style == null)
                return;
            _renderer.ApplyStyle(shape, style);
        }

        public void EnableDropShadow(string color, double blur, double offsetX, double offsetY)
        {
            if (_renderer == null)
                return;
            _renderer.EnableDropShadow(color, blur, offsetX, offsetY);
        }

        public void DisableDropShadow()
        {
            if (_renderer == null)
                return;
            _renderer.DisableDropShadow();
        }
        #endregion

    }
}
