using Infragistics.Graphics;
using Infragistics.Portable.Components.Data;
using Infragistics.Portable.Graphics;
using WinFlowDirection = System.Windows.Forms.FlowDirection;
using DrawingColor = System.Drawing.Color;
using System;
using System.Drawing;
using System.ComponentModel;
using Infragistics.Controls.Charts;
using Infragistics.Portable;
using Infragistics.Portable.Graphics.Media;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization
{
    /// <summary>
    /// A DataTemplate like object for styling text markers without creating bitmaps or content elements.
    /// </summary>
    public sealed class TextMarkerTemplate : CustomRenderTemplate
    {
        /// <summary>
        /// Colour chosen during measure and reused by render for the same marker; Empty means
        /// nothing is drawn.
        /// </summary>
        private DrawingColor _markerColor = DrawingColor.Empty;
        private const string Default_TextMemberPath = "Label";
        private const string Default_FontFamily = "Verdana";
        private const float Default_FontSize = 12;
        private const FontStyle Default_FontStyle = System.Drawing.FontStyle.Regular;
        private DrawCache _cachedDrawCache = null;
        private System.Drawing.Graphics _cachedGraphics = null;
        private Font _defaultFont;
        private FastReflectionHelper _reflectionHelper;

        /// <summary>
        /// Initializes a new <see cref="TextMarkerTemplate"/>.
        /// </summary>
        public TextMarkerTemplate()
        {
            this._reflectionHelper = new FastReflectionHelper();

            TextMemberPath = Default_TextMemberPath;
            FontFamily = Default_FontFamily;
            FontSize = Default_FontSize;
            FontStyle = FontStyle.Regular;

            // The template wires its own handlers here; the overridden handler properties throw on
            // set so callers cannot replace them.
            base.PassStarting += new DataTemplatePassHandler(OnPassStarting);
            base.PassCompleted += new DataTemplatePassHandler(OnPassCompleted);
            base.Render += new DataTemplateRenderHandler(OnRender);
            base.Measure += new DataTemplateMeasureHandler(OnMeasure);
        }

        /// <summary>
        /// Reserved. Gets/sets the pass starting handler of the template.
        /// </summary>
        /// <remarks>
        /// <para class="note"><b>Note:</b> Use the <see cref="BeforeRenderTextMarker"/> event to change marker appearance on the fly.</para>
        /// </remarks>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public override Infragistics.Portable.Components.Data.DataTemplatePassHandler PassStarting
        {
            get
            {
                return base.PassStarting;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Reserved. Gets/sets the measure handler of the template.
        /// </summary>
        /// <remarks>
        /// <para class="note"><b>Note:</b> Use the <see cref="BeforeRenderTextMarker"/> event to change marker appearance on the fly.</para>
        /// </remarks>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public override Infragistics.Portable.Components.Data.DataTemplateMeasureHandler Measure
        {
            get
            {
                return base.Measure;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Reserved. Gets/sets the rendering handler of the template.
        /// </summary>
        /// <remarks>
        /// <para class="note"><b>Note:</b> Use the <see cref="BeforeRenderTextMarker"/> event to change marker appearance on the fly.</para>
        /// </remarks>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public override Infragistics.Portable.Components.Data.DataTemplateRenderHandler Render
        {
            get
            {
                return base.Render;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Reserved. Gets/sets the handler that completes the template style pass to output plan.
        /// </summary>
        /// <remarks>
        /// <para class="note"><b>Note:</b> Use the <see cref="BeforeRenderTextMarker"/> event to change marker appearance on the fly.</para>
        /// </remarks>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public override Infragistics.Portable.Components.Data.DataTemplatePassHandler PassCompleted
        {
            get
            {
                return base.PassCompleted;
            }
            set
            {
                throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Gets/sets the font color of the marker.
        /// </summary>
        public DrawingColor FontColor { get; set; }

        /// <summary>
        /// Gets/sets the name of the font family of the marker.
        /// </summary>
        public string FontFamily { get; set; }

        /// <summary>
        /// Gets/sets the size of the font of the marker.
        /// </summary>
        public float FontSize { get; set; }

        /// <summary>
        /// Gets/sets the font style of the marker.
        /// </summary>
        public System.Drawing.FontStyle FontStyle { get; set; }

        /// <summary>
        /// Gets/sets the name of the item property that holds marker's text.
        /// </summary>
        public string TextMemberPath { get; set; }

        private void OnMeasure(DataTemplateMeasureInfo info)
        {
            // Both caches exist only between pass start and pass completion; outside a pass the
            // marker is skipped.
            if (_cachedDrawCache == null || _cachedGraphics == null)
                return;

            DataContext context = (DataContext)info.Data;

            // construct event arguments:
            string text = GetText(context);

            _markerColor = FontColor;

            // With no font colour set, the text takes the item's brush colour, using the first
            // stop of a gradient.
            if (_markerColor.IsEmpty)
            {
                if (context.ActualItemBrush is LinearGradientBrush)
                {
                    _markerColor = ((LinearGradientBrush)context.ActualItemBrush).GradientStops[0].Color.ToColor();
                }
                else if (context.ActualItemBrush != null)
                {
                    _markerColor = context.ActualItemBrush.Color.ToColor();
                }
            }

            TextMarkerEventArgs e = new TextMarkerEventArgs()
            {
                Text = text,
                FontFamily = FontFamily,
                FontSize = FontSize,
                FontStyle = FontStyle,
                FontColor = _markerColor,
                Data = ((IWidgetInternalObject)info.Data).ExternalObject,
            };

            // fire BeforeRenderTextMarker:
            if (!OnBeforeRenderTextMarker(e))
                return;

            // No explicit colour and no usable brush means there is nothing to draw, so sizing
            // stops here.
            if (_markerColor.IsEmpty)
                return;

            // update font:
            if (e.FontFamily != FontFamily
                || e.FontSize != FontSize
                || e.FontStyle != FontStyle)
            {
                _cachedDrawCache.Font = new Font(e.FontFamily, e.FontSize, e.FontStyle);
            }

            _markerColor = e.FontColor;

            // update text:
            text = e.Text;
            // The final text is stored on the context because render reads the label from there,
            // not from the item.
            context.ItemLabel = text;

            // measure text:
            if (!string.IsNullOrEmpty(text))
            {
                SizeF size = _cachedGraphics.MeasureString(text, _cachedDrawCache.Font);

                info.Width = size.Width;
                info.Height = size.Height;

                // offset text to find center of the marker:
                info.RenderOffsetX = -size.Width / 2 + e.Offset.X;
                info.RenderOffsetY = -size.Height / 2 + e.Offset.Y;
            }
        }
        private void OnRender(DataTemplateRenderInfo info)
        {
            if (_cachedDrawCache == null || _cachedGraphics == null)
                return;

            DataContext context = (DataContext)info.Data;

            // Render relies on the colour and label set by the measure call for this same marker.
            if (!_markerColor.IsEmpty
                && !string.IsNullOrEmpty((string)context.ItemLabel)
                && info.AvailableWidth > 0
                && info.AvailableHeight > 0)
            {
                RendererUtilities.DrawString(_cachedGraphics, (string)context.ItemLabel, _cachedDrawCache,
                    (float)Math.Round(info.XPosition + info.RenderOffsetX), (float)Math.Round(info.YPosition + info.RenderOffsetY), _markerColor);
            }

            // Drops any per-marker font so the next marker starts from the default again.
            if (_cachedDrawCache.Font != _defaultFont)
            {
                _cachedDrawCache.Font.Dispose();
                _cachedDrawCache.Font = _defaultFont;
            }
        }

        /// <summary>
        /// Sets up per-pass state: property lookup, graphics, default font and draw cache.
        /// </summary>
        private void OnPassStarting(DataTemplatePassInfo info)
        {
            // An empty member path falls back to "Label".
            _reflectionHelper.PropertyName = !string.IsNullOrEmpty(TextMemberPath) ? TextMemberPath : Default_TextMemberPath;

            _cachedGraphics = (System.Drawing.Graphics)info.Context;
            // The half-pixel shift is undone in pass completion; the two must stay paired or the
            // graphics stays offset.
            _cachedGraphics.TranslateTransform(0.5f, 0.5f);

            // An empty family or a size of zero or less falls back to Verdana at 12.
            _defaultFont = new Font(!string.IsNullOrEmpty(FontFamily) ? FontFamily : Default_FontFamily,
                   FontSize > 0 ? FontSize : Default_FontSize,
                       FontStyle);
            _cachedDrawCache = new DrawCache();
            _cachedDrawCache.Font = _defaultFont;
        }
        /// <summary>
        /// Undoes the translation and disposes the caches so nothing outlives the pass.
        /// </summary>
        private void OnPassCompleted(DataTemplatePassInfo info)
        {
            if (_cachedGraphics != null)
            {
                this._cachedGraphics.TranslateTransform(-0.5f, -0.5f);
                _cachedGraphics = null;
            }
            if (_cachedDrawCache != null)
            {
                _cachedDrawCache.Dispose();
                _cachedDrawCache = null;
            }
            if (_defaultFont != null)
            {
                _defaultFont.Dispose();
                _defaultFont = null;
            }
        }

        /// <summary>
        /// Returns null when there is no item or the property value is null; otherwise its string
        /// form.
        /// </summary>
        private string GetText(DataContext context)
        {
            if (context == null || context.Item == null)
                return null;

            object value = this._reflectionHelper.GetPropertyValue(context.Item);
            if (value == null)
                return null;

            return value.ToString();
        }

        /// <summary>
        /// An event invoked right before rendering each marker.
        /// </summary>
        public event EventHandler<TextMarkerEventArgs> BeforeRenderTextMarker;
        /// <summary>
        /// Returns false when a handler cancels the marker.
        /// </summary>
        private bool OnBeforeRenderTextMarker(TextMarkerEventArgs e)
        {
            var handler = BeforeRenderTextMarker;
            if (BeforeRenderTextMarker != null)
                handler(this, e);
            return !e.Cancel;
        }
    }
}
