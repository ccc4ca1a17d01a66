/*
 * Keeps the WPF elements that draw a radial gauge and builds them into the control's root canvas.
 * Nothing is shown until OnTemplateProvided finds a canvas named RootCanvas in the template. The
 * order in which it adds children fixes which layers draw over which, and Ready reports whether
 * that has happened. The gauge logic creates, shows, hides and removes text blocks and paths in
 * dedicated layer canvases through the paired Create, Activate, Deactivate and Destroy methods,
 * and measures text through hidden text blocks. ExportViewShapes walks the same layers to copy
 * their current paths, angles and labels into a GaugeVisualData.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Windows.Shapes;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Gauges;
using Infragistics.Reveal.Controls.Gauges.VisualData;

namespace Infragistics.Reveal.Controls.Gauges
{
    /// <summary>
    /// Holds the visual elements of the radial gauge control.
    /// </summary>
    public class XamRadialGaugeView 
    {
        /// <summary>
        /// Null until a template supplying a Canvas named RootCanvas has been applied.
        /// </summary>
        internal Canvas RootCanvas { get; set; }

        private Canvas LabelCanvas { get; set; }

        private Canvas TitleCanvas { get; set; }

        private Canvas SubtitleCanvas { get; set; }

        private Canvas HighlightLabelCanvas { get; set; }

        private Canvas RangeCanvas { get; set; }

        private Canvas PathCanvas { get; set; }


        /// <summary>
        /// Initializes a new instance of the <see cref="XamRadialGaugeView"/> class.
        /// </summary>
        public XamRadialGaugeView(XamRadialGauge gauge)
        {
            // The layer canvases exist from construction so elements can be created in them before
            // a template is applied; they only appear once OnTemplateProvided puts them into
            // RootCanvas.
            this.LabelCanvas = new Canvas();
            this.TitleCanvas = new Canvas();
            this.SubtitleCanvas = new Canvas();
            this.HighlightLabelCanvas = new Canvas();
            this.RangeCanvas = new Canvas();
            this.PathCanvas = new Canvas();

            
            this.Gauge = gauge;
        }

        /// <summary>
        /// Supplies the dispatcher and the ArrangeGauge callback that ScheduleArrange queues.
        /// </summary>
        protected XamRadialGauge Gauge
        {
            get;
            set;
        }
        #region In UI thread only

        /// <summary>
        /// Called when the gauge is attached to the UI and is ready for use.
        /// </summary>
        public void OnAttachedToUI()
        {
            
        }

        /// <summary>
        /// Called when the gauge is detached from the UI and should stop doing work.
        /// </summary>
        public void OnDetachedFromUI()
        {
            
        }

        public void LabelActivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Collapsing keeps the block in LabelCanvas for reuse while taking it out of layout; only
        /// LabelDestroy removes it.
        /// </summary>
        public void LabelDeactivate(TextBlock tb)
        {
            tb.Visibility = Visibility.Collapsed;
        }

        public void LabelDestroy(TextBlock tb)
        {
            LabelCanvas.Children.Remove(tb);
        }

        /// <summary>
        /// Each created block is added to LabelCanvas at once, so it is laid out and exported until
        /// it is passed to LabelDestroy.
        /// </summary>
        public System.Windows.Controls.TextBlock LabelCreate()
        {
            var tb = new System.Windows.Controls.TextBlock();
            LabelCanvas.Children.Add(tb);
            return tb;
        }

        public void TitleDestroy(TextBlock tb)
        {
            TitleCanvas.Children.Remove(tb);
        }

        /// <summary>
        /// Title, subtitle and highlight-label blocks follow the same create and destroy pattern,
        /// each in its own canvas so they can be layered separately.
        /// </summary>
        public System.Windows.Controls.TextBlock TitleCreate()
        {
            var tb = new System.Windows.Controls.TextBlock();
            TitleCanvas.Children.Add(tb);
            return tb;
        }

        public void SubtitleDestroy(TextBlock tb)
        {
            SubtitleCanvas.Children.Remove(tb);
        }

        public System.Windows.Controls.TextBlock SubtitleCreate()
        {
            var tb = new System.Windows.Controls.TextBlock();
            SubtitleCanvas.Children.Add(tb);
            return tb;
        }

        public void HighlightLabelDestroy(TextBlock tb)
        {
            HighlightLabelCanvas.Children.Remove(tb);
        }

        public System.Windows.Controls.TextBlock HighlightLabelCreate()
        {
            var tb = new System.Windows.Controls.TextBlock();
            HighlightLabelCanvas.Children.Add(tb);
            return tb;
        }

        public void PathActivate(Path p)
        {
            p.Visibility = Visibility.Visible;
        }

        public void PathDeactivate(Path p)
        {
            p.Visibility = Visibility.Collapsed;
        }

        public void PathDestroy(Path p)
        {
            PathCanvas.Children.Remove(p);
        }

        /// <summary>
        /// Paths created here go into PathCanvas, which ExportViewShapes reports as tickmarks;
        /// range paths go into RangeCanvas instead.
        /// </summary>
        public Path PathCreate()
        {
            var p = new Path();
            PathCanvas.Children.Add(p);
            return p;
        }

        public void RangePathActivate(Path p)
        {
            p.Visibility = Visibility.Visible;
        }

        public void RangePathDeactivate(Path p)
        {
            p.Visibility = Visibility.Collapsed;
        }

        public void RangePathDestroy(Path p)
        {
            RangeCanvas.Children.Remove(p);
        }

        public Path RangePathCreate()
        {
            var p = new Path();
            RangeCanvas.Children.Add(p);
            return p;
        }

        private Path _needlePath = new Path();
        private Path _highlightNeedlePath = new Path();
        private Path _scalePath = new Path();
        private Path _backingPath = new Path();
        private Path _overlayPath = new Path();
        private Path _underlayPath = new Path();

        /// <summary>
        /// Called when the control template has been applied.
        /// </summary>
        public virtual void OnTemplateProvided(System.Func<string, DependencyObject> getTemplateChild)
        {
            // A template without a Canvas named RootCanvas leaves every element unattached and
            // Ready false.
            this.RootCanvas = getTemplateChild("RootCanvas") as Canvas;

            if (this.RootCanvas != null)
            {
                // Each element is detached first because a WPF element can have only one parent.
                // This lets the template be applied again without adding an element twice.
                this._hiddenLabel.Detach();
                this._hiddenTitle.Detach();
                this._hiddenSubtitle.Detach();
                this._hiddenHighlightLabel.Detach();
                this._backingPath.Detach();
                this._scalePath.Detach();
                this._underlayPath.Detach();
                this.RangeCanvas.Detach();
                this._needlePath.Detach();
                this._highlightNeedlePath.Detach();
                this._overlayPath.Detach();
                this.PathCanvas.Detach();
                this.LabelCanvas.Detach();
                this.TitleCanvas.Detach();
                this.SubtitleCanvas.Detach();
                this.HighlightLabelCanvas.Detach();
                
                // The hidden measuring blocks sit in the live tree so that text not yet displayed
                // can still be measured with real font settings. Opacity 0 and no hit testing keep
                // them invisible and out of mouse handling.
                RootCanvas.Children.Add(this._hiddenLabel);
                RootCanvas.Children.Add(this._hiddenTitle);
                RootCanvas.Children.Add(this._hiddenSubtitle);
                RootCanvas.Children.Add(this._hiddenHighlightLabel);
                
                // Add order is paint order, with later children drawing above earlier ones.
                // Backing, scale, ranges, tickmark paths and labels sit under the underlay,
                // needle, highlight needle and overlay, and titles, subtitles and highlight labels
                // draw on top.
                RootCanvas.Children.Add(this._backingPath);
                RootCanvas.Children.Add(this._scalePath);
                RootCanvas.Children.Add(this.RangeCanvas);
                RootCanvas.Children.Add(this.PathCanvas);
                RootCanvas.Children.Add(this.LabelCanvas);
                RootCanvas.Children.Add(this._underlayPath);
                RootCanvas.Children.Add(this._needlePath);
                RootCanvas.Children.Add(this._highlightNeedlePath);
                RootCanvas.Children.Add(this._overlayPath);
                RootCanvas.Children.Add(this.TitleCanvas);
                RootCanvas.Children.Add(this.SubtitleCanvas);
                RootCanvas.Children.Add(this.HighlightLabelCanvas);

                // Round joins give the needle outlines rounded corners instead of the default
                // miter points.
                _highlightNeedlePath.StrokeLineJoin = PenLineJoin.Round;
                _needlePath.StrokeLineJoin = PenLineJoin.Round;
            }
        }

        private TextBlock _hiddenLabel = new TextBlock() { IsHitTestVisible = false, Opacity = 0 };
        private TextBlock _hiddenTitle = new TextBlock() { IsHitTestVisible = false, Opacity = 0 };
        private TextBlock _hiddenSubtitle = new TextBlock() { IsHitTestVisible = false, Opacity = 0 };
        private TextBlock _hiddenHighlightLabel = new TextBlock() { IsHitTestVisible = false, Opacity = 0 };

        public bool Ready()
        {
            return this.RootCanvas != null;
        }

        public Path GetNeedlePath() { return _needlePath; }
        public Path GetHighlightNeedlePath() { return _highlightNeedlePath; }
        public Path GetScalePath() { return _scalePath; }

        /// <summary>
        /// A block with no parent has its text and font copied into the hidden label, and that
        /// label is measured instead. A block already placed gets the font applied to itself.
        /// Measuring against infinite space returns the size the text needs with no width or height
        /// limit.
        /// </summary>
        public Size GetLabelSize(TextBlock tb, FontInfo font)
        {
            if (tb.Parent == null)
            {
                _hiddenLabel.Text = tb.Text;
                SetTextFont(_hiddenLabel, font);
                tb = _hiddenLabel;
            }
            else
            {
                SetTextFont(tb, font);
            }
            // InvalidateMeasure makes the following Measure recompute DesiredSize rather than
            // reuse an earlier result.
            tb.InvalidateMeasure();
            tb.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            return tb.DesiredSize; ;
        }

        /// <summary>
        /// Title, subtitle and highlight-label sizes are measured the same way, each with its own
        /// hidden block so their fonts never overwrite one another.
        /// </summary>
        public Size GetTitleSize(TextBlock tb, FontInfo font)
        {
            if (tb.Parent == null)
            {
                _hiddenTitle.Text = tb.Text;
                SetTextFont(_hiddenTitle, font);
                tb = _hiddenTitle;
            }
            else
            {
                SetTextFont(tb, font);
            }
            tb.InvalidateMeasure();
            tb.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            return tb.DesiredSize; ;
        }

        public Size GetSubtitleSize(TextBlock tb, FontInfo font)
        {
            if (tb.Parent == null)
            {
                _hiddenSubtitle.Text = tb.Text;
                SetTextFont(_hiddenSubtitle, font);
                tb = _hiddenSubtitle;
            }
            else
            {
                SetTextFont(tb, font);
            }
            tb.InvalidateMeasure();
            tb.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            return tb.DesiredSize; ;
        }

        public Size GetHighlightLabelSize(TextBlock tb, FontInfo font)
        {
            if (tb.Parent == null)
            {
                _hiddenHighlightLabel.Text = tb.Text;
                SetTextFont(_hiddenHighlightLabel, font);
                tb = _hiddenHighlightLabel;
            }
            else
            {
                SetTextFont(tb, font);
            }
            tb.InvalidateMeasure();
            tb.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            return tb.DesiredSize; ;
        }

        /// <summary>
        /// A null block or font leaves the text unchanged.
        /// </summary>
        internal void SetTextFont(TextBlock tb, FontInfo font)
        {
            if (tb == null)
                return;
            if (font == null)
                return;
            font.Apply(tb);
            
        }

        public void OnInit()
        {
        }

        /// <summary>
        /// BeginInvoke queues ArrangeGauge on the gauge's dispatcher and returns at once. Each call
        /// queues one more arrange, so several calls before the queue runs arrange several times.
        /// </summary>
        public void ScheduleArrange()
        {
            this.Gauge.Dispatcher.BeginInvoke(new Action(this.Gauge.ArrangeGauge));
        }

        internal void Flush()
        {
            ScheduleArrange();
        }

        /// <summary>
        /// Sets the block's top-left corner within its canvas.
        /// </summary>
        internal void PositionLabel(TextBlock tb, double x, double y)
        {
            Canvas.SetLeft(tb, x);
            Canvas.SetTop(tb, y);
        }

        /// <summary>
        /// Called when arranging the gauge components is complete.
        /// </summary>
        public void ArrangeComplete()
        {
        }

        /// <summary>
        /// Z-index follows list position, so ranges later in the list draw over earlier ones inside
        /// RangeCanvas; three ranges get 0, 1 and 2.
        /// </summary>
        public void SetRangeRenderOrder(List<Path> ranges)
        {
            for (int n = 0; n < ranges.Count; n++)
            {
                var r = ranges[n];
                Panel.SetZIndex(r, n);
            }
        }

        public Path GetBackingPath()
        {
            return this._backingPath;
        }

        public Path GetUnderlayPath()
        {
            return _underlayPath;
        }

        public Path GetOverlayPath()
        {
            return _overlayPath;
        }

        /// <summary>
        /// A null brush clears the local foreground so the value from a style or inheritance
        /// applies again.
        /// </summary>
        internal void SetTextBrush(TextBlock tb, Brush b)
        {
            if (b != null)
                tb.Foreground = b;
            else
                tb.ClearValue(TextBlock.ForegroundProperty);
        }

        #endregion

        /// <summary>
        /// Asks the radial gauge to export its child view objects to become part of the given gauge visual data.
        /// </summary>
        protected internal virtual void ExportViewShapes(GaugeVisualData gauge)
        {
            gauge.ScalePath = new PathVisualData("Scale", this._scalePath);
            gauge.NeedlePath = new PathVisualData("Needle", this._needlePath);
            // The needle angle is read from the first child of its render transform, which must be
            // a TransformGroup whose first child is a RotateTransform.
            var needleAngle = ((RotateTransform)((TransformGroup)this._needlePath.RenderTransform).Children[0]).Angle;
            gauge.Needle.Angle = needleAngle;
            gauge.HighlightNeedlePath = new PathVisualData("HighlightNeedle", this._highlightNeedlePath);
            // A highlight needle with no geometry reports NaN instead of an angle.
            if (this._highlightNeedlePath.Data != null)
            {
                var highlightNeedleAngle = ((RotateTransform)((TransformGroup)this._highlightNeedlePath.RenderTransform).Children[0]).Angle;
                gauge.HighlightNeedle.Angle = highlightNeedleAngle;
            }
            else
            {
                gauge.HighlightNeedle.Angle = double.NaN;
            }
            gauge.BackingPath = new PathVisualData("Backing", this._backingPath);
            gauge.OverlayPath = new PathVisualData("Overlay", this._overlayPath);
            gauge.UnderlayPath = new PathVisualData("Underlay", this._underlayPath);
            // Each text block becomes a ScaleLabelVisualData holding its text, Canvas position,
            // measured size and appearance, and any hidden measuring block found is skipped.
            // Measuring a placed block here also reapplies the font read from it.
            foreach (var label in this.LabelCanvas.Children.OfType<TextBlock>())
            {
                if (label != this._hiddenLabel)
                {
                    var fi = FontUtil.GetFontInfo(label, null);
                    var sl = new ScaleLabelVisualData();
                    sl.LabelValue = label.Text;
                    sl.LabelPosition = new PointData(Canvas.GetLeft(label), Canvas.GetTop(label));
                    sl.LabelSize = SizeData.FromSize(this.GetLabelSize(label, fi));
                    sl.Appearance = AppearanceHelper.FromTextElement(label, fi);
                    gauge.ScaleLabels.Add(sl);
                }
            }
            // Titles, subtitles and highlight labels are exported the same way into their own
            // lists.
            foreach (var tb in this.TitleCanvas.Children.OfType<TextBlock>())
            {
                if (tb != this._hiddenTitle)
                {
                    var fi = FontUtil.GetFontInfo(tb, null);
                    var st = new ScaleLabelVisualData();
                    st.LabelValue = tb.Text;
                    st.LabelPosition = new PointData(Canvas.GetLeft(tb), Canvas.GetTop(tb));
                    st.LabelSize = SizeData.FromSize(this.GetTitleSize(tb, fi));
                    st.Appearance = AppearanceHelper.FromTextElement(tb, fi);
                    gauge.TitleLabels.Add(st);
                }
            }
            foreach (var tb in this.SubtitleCanvas.Children.OfType<TextBlock>())
            {
                if (tb != this._hiddenSubtitle)
                {
                    var fi = FontUtil.GetFontInfo(tb, null);
                    var ss = new ScaleLabelVisualData();
                    ss.LabelValue = tb.Text;
                    ss.LabelPosition = new PointData(Canvas.GetLeft(tb), Canvas.GetTop(tb));
                    ss.LabelSize = SizeData.FromSize(this.GetSubtitleSize(tb, fi));
                    ss.Appearance = AppearanceHelper.FromTextElement(tb, fi);
                    gauge.SubtitleLabels.Add(ss);
                }
            }
            foreach (var tb in this.HighlightLabelCanvas.Children.OfType<TextBlock>())
            {
                if (tb != this._hiddenHighlightLabel)
                {
                    var fi = FontUtil.GetFontInfo(tb, null);
                    var hl = new ScaleLabelVisualData();
                    hl.LabelValue = tb.Text;
                    hl.LabelPosition = new PointData(Canvas.GetLeft(tb), Canvas.GetTop(tb));
                    hl.LabelSize = SizeData.FromSize(this.GetHighlightLabelSize(tb, fi));
                    hl.Appearance = AppearanceHelper.FromTextElement(tb, fi);
                    gauge.HighlightLabels.Add(hl);
                }
            }
            // Every path in PathCanvas is reported as a tickmark and every path in RangeCanvas as
            // a range, in child order.
            foreach(var p in this.PathCanvas.Children.OfType<Path>())
            {
                var tm = new ScaleTickmarkVisualData();
                tm.TickPath = new PathVisualData("tickmarks", p);
                gauge.ScaleTickmarks.Add(tm);
            }
            foreach (var r in this.RangeCanvas.Children.OfType<Path>())
            {
                var rv = new RangeVisualData();
                var pv = new PathVisualData("range", r);
                rv.RangePath = pv;
                gauge.Ranges.Add(rv);
            }
        }

        /// <summary>
        /// Brush, range brush, range outline and pixel scaling changes cause no work in this view.
        /// </summary>
        internal void OnBrushChanged(string propertyName, object oldValue, object newValue)
        {
        }

        internal void OnRangeBrushesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }

        internal void OnRangeOutlinesChanged(BrushCollection brushCollection1, BrushCollection brushCollection2)
        {
        }

        internal void PixelScalingRatioChanged()
        {
        }
    }
}
