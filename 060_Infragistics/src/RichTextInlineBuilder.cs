/*
 * Visitors that walk a RichTextDocument model through Accept and produce WPF text elements. The
 * abstract base maps inline model nodes to WPF inlines. It keeps a stack of target
 * InlineCollections so that children of nested spans land in the right collection. When given a
 * source document, it attaches a RichTextDocumentPointer to every element it creates.
 * RichTextFlowDocumentBuilder builds a FlowDocument with paragraphs, hanging list markers and
 * horizontal rules. RichTextDocumentMeasureHelper reuses one TextBlock to measure each paragraph,
 * summing heights and keeping the widest width. Subclasses supply paragraph and horizontal-rule
 * handling.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics
{
    // This is a base class. 
    // Override VisitParagraphOverride for platform specific paragraph handling
    abstract class RichTextInlineBuilderBase
        : RichTextBuilder
    {
        /// <summary>
        /// Source document for element pointers. When it is null, as in the measure helper, no
        /// pointers are attached.
        /// </summary>
        private RichTextDocument _textDocument;

        /// <summary>
        /// Top of the stack is the collection AddInline appends to. ProcessInlines pushes and pops
        /// around each level of nesting.
        /// </summary>
        private Stack<InlineCollection> _inlines = new Stack<InlineCollection>();

        /// <summary>
        /// Attached property linking each generated WPF element to its node in the source model,
        /// read back to map screen positions to model positions.
        /// </summary>
        public static readonly DependencyProperty TextDocumentPointerProperty = DependencyProperty.RegisterAttached(
            "TextDocumentPointer",
            typeof(RichTextDocumentPointer),
            typeof(RichTextInlineBuilderBase),
            new PropertyMetadata(null));

        public static RichTextDocumentPointer GetTextDocumentPointer(DependencyObject obj)
        {
            return (RichTextDocumentPointer)obj.GetValue(TextDocumentPointerProperty);
        }

        public static void SetTextDocumentPointer(DependencyObject obj, RichTextDocumentPointer value)
        {
            obj.SetValue(TextDocumentPointerProperty, value);
        }

        public RichTextInlineBuilderBase(string contextId, RichTextDocument textDocument)
        :base(contextId)
        {
            _textDocument = textDocument;
        }

        /// <summary>
        /// Takes only the first entry of the family's name dictionary and asks the native utility
        /// for a replacement. The given font is returned unchanged when there is no name or no
        /// replacement.
        /// </summary>
        internal static FontFamily GetResolvedFont(FontFamily font)
        {
            string name = null;
            foreach(var key in font.FamilyNames)
            {
                name = key.Value;
                break;
            }
            if(null != name)
            {
                FontFamily resolved = NativeUIUtility.Utility().ResolveNativeFont(name);
                if (null != resolved)
                {
                    font = resolved;
                }
            }
            return font;
        }
        
        public override void VisitLineBreak(RichTextLineBreak lineBreak)
        {
            var lb = new LineBreak();
            AddInline(lb, lineBreak);
        }


        /// <summary>
        /// Push and pop bracket the visit, so everything the model inlines produce goes into
        /// wpfInlines, and the previous target is restored afterwards.
        /// </summary>
        protected void ProcessInlines(InlineCollection wpfInlines, RichTextCollection<RichTextInline> inlines) 
        {
            _inlines.Push(wpfInlines);
            inlines.Accept(this);
            _inlines.Pop();
        }

        /// <summary>
        /// Children are built into the span's own collection before the span itself is added to its
        /// parent collection.
        /// </summary>
        private void ProcessSpan(Span wpfSpan, RichTextSpan span) 
        {
            if (span.HasInlines) 
            {
                ProcessInlines(wpfSpan.Inlines, span.Inlines);
            }
            AddInline(wpfSpan, span);        
        }

        /// <summary>
        /// Colors are applied only when the model sets them, so otherwise the WPF inline inherits
        /// from its container. The element is then given its model pointer and appended to the
        /// current top collection.
        /// </summary>
        private void AddInline(Inline wpfInline, RichTextInline inline)
        {
            if (inline.Foreground != null)
            {
                wpfInline.Foreground = new SolidColorBrush(inline.Foreground.Native);
            }
            if (inline.Background != null)
            {
                wpfInline.Background = new SolidColorBrush(inline.Background.Native);
            }

            SetTextPointer(wpfInline, inline);

            _inlines.Peek().Add(wpfInline);
        }

        public override void VisitRun(RichTextRun run) 
        {
            var r = new Run(run.Text);
            AddInline(r, run);
        }

        public override void VisitBold(Infragistics.RichTextBold bold) 
        {
            var b = new Bold();
            // The weight comes from the current paragraph style with the bold flag set, replacing
            // the fixed weight of a plain Bold element.
            b.FontWeight = FontWeight.FromOpenTypeWeight(RichTextBuilder.GetFontWeight(this.ParagraphStyle, true));
            ProcessSpan(b, bold);
        }

        public override void VisitItalic(Infragistics.RichTextItalic italic) 
        {
            ProcessSpan(new Italic(), italic);
        }

        public override void VisitStrikeThrough(Infragistics.RichTextStrikeThrough strikeThrough) 
        {
            var s = new Span();
            s.TextDecorations = TextDecorations.Strikethrough;
            ProcessSpan(s, strikeThrough);
        }

        public override void VisitUnderline(Infragistics.RichTextUnderline underline) 
        {
            ProcessSpan(new Underline(), underline);
        }

        public override void VisitHyperlink(Infragistics.RichTextHyperlink hyperlink) 
        {
            var s = new Span();
            // The Tag is what the label's hit-test walk looks for to recognise a clickable
            // hyperlink.
            s.Tag = hyperlink;
            s.Cursor = Cursors.Hand;
            ProcessSpan(s, hyperlink);
        }

        public override void VisitMention(Infragistics.RichTextMention mention) 
        {
            var s = new Span();
            s.Tag = mention;
            // The mention is always tagged, but the hand cursor appears only when a mention
            // callback exists.
            if (null != this.ClickMentionCallback)
            {
                s.Cursor = Cursors.Hand;
            }
            ProcessSpan(s, mention);
        }
        
        public override void VisitRelativeSize(RichTextRelativeSize relativeSize)
        {
            var a = new Span();
            a.FontSize = GetRelativeFontSize(relativeSize.RelativeSize);
            ProcessSpan(a, relativeSize);
        }

        public override void VisitInlineImage(Infragistics.RichTextInlineImage image) 
        {
            RichTextImage i = image.Image;
            if (null != i)
            {
                var wpfImg = new Image();
                // The image callback may run during this call (isSynchronous true), so Source can
                // already be set when sizing below. When it runs later, only the Source is
                // assigned and InvalidateCharacterBlock(-1) is requested. The completion block
                // does nothing.
                i.GetImage(new ObjectBoolBlock((o, isSynchronous) =>
                {
                    wpfImg.Source = ((CPImage)o).Image;

                    if (!isSynchronous && null != this.InvalidateCharacterBlock)
                    {
                        this.InvalidateCharacterBlock(-1);
                    }
                }), new ExecutionBoolBlock((s) => {
                }));

                double w, h;

                // An explicit layout size wins and is drawn with uniform stretch. Otherwise the
                // loaded source's size is used.
                if (image.LayoutHeight > 0 && image.LayoutWidth > 0)
                {
                    wpfImg.Stretch = Stretch.Uniform;
                    w = image.LayoutWidth;
                    h = image.LayoutHeight;
                }
                else if (null != wpfImg.Source)
                {
                    w = wpfImg.Source.Width;
                    h = wpfImg.Source.Height;
                    // Scales proportionally so neither side exceeds the thumbnail size T. A 4T by
                    // 2T source becomes T by T/2. A T by 3T source skips the width step and then
                    // becomes T/3 by T.
                    if (w > CPImageUtility.RichTextThumbnailSize || h > CPImageUtility.RichTextThumbnailSize)
                    {
                        var ow = w;
                        var oh = h;
                        if (w > CPImageUtility.RichTextThumbnailSize)
                        {
                            w = CPImageUtility.RichTextThumbnailSize;
                            h = w * oh / ow;
                        }
                        if (h > CPImageUtility.RichTextThumbnailSize)
                        {
                            h = CPImageUtility.RichTextThumbnailSize;
                            w = h * ow / oh;
                        }
                    }
                }
                else
                {
                    // Neither a layout size nor a loaded source is available, so the image gets
                    // zero size.
                    w = h = 0;
                }

                wpfImg.Width = w;
                wpfImg.Height = h;
                wpfImg.Margin = new Thickness(0, RichTextDocumentUtilities.ImageMarginTop, 0, 0);
                var block = new InlineUIContainer(wpfImg);
                // Images are tagged only when an image callback exists, so only then can the
                // label's hit walk find them as clickable.
                if (null != this.ClickImageCallback)
                {
                    block.Cursor = Cursors.Hand;
                    block.Tag = image;
                }
                AddInline(block, image);
            }
        }
        /// <summary>
        /// Does nothing without a source document.
        /// </summary>
        protected void SetTextPointer(TextElement wpfElement, RichTextElement element)
        {
            if (null != _textDocument)
            {
                SetTextDocumentPointer(wpfElement, new RichTextDocumentPointer(_textDocument, element));
            }
        }

        protected abstract override void VisitParagraphOverride(RichTextParagraph paragraph);

        protected abstract override void VisitHorizontalRuleOverride(RichTextHorizontalRule horizontalRule);

       
    }

    class RichTextFlowDocumentBuilder
            : RichTextInlineBuilderBase
    {
        private FlowDocument _document;

        public FlowDocument Document
        {
            get { return _document; }
        }

        private Stack<BlockCollection> _blocks = new Stack<BlockCollection>();

        /// <summary>
        /// The document starts with no page padding, and its root block collection is the first
        /// target for blocks.
        /// </summary>
        internal RichTextFlowDocumentBuilder(string contextId, RichTextDocument textDocument)
        :base(contextId, textDocument)
        {
            _document = new System.Windows.Documents.FlowDocument();
            _document.PagePadding = new Thickness(0);
            _blocks.Push(_document.Blocks);
        }

        protected override void VisitParagraphOverride(RichTextParagraph paragraph) 
        {
            var p = new Paragraph();
            p.FontSize = GetFontSize(paragraph.Style);
            p.FontFamily = GetResolvedFont(GetNativeFont(paragraph.Style));
            p.FontWeight = FontWeight.FromOpenTypeWeight(GetFontWeight(paragraph.Style, false));
            
            // The left margin carries the accumulated list indentation.
            p.Margin = new Thickness(TotalIndent, 0, 0, 0);
            if (null != CurrentList)
            {
                // Only the first block of a list item gets a marker, drawn as a hanging indent.
                // labelWidth is the measured marker width plus 5, which matches the TextBlock's
                // 5-unit right padding. A marker measuring 12 yields labelWidth 17, TextIndent
                // -17, and a right-aligned 17-wide box that sits inside the margin.
                if (IsFirstBlockInListItem(paragraph))
                {

                    var block = new InlineUIContainer();

                    string label = RichTextDocumentUtilities.GetListItemMarker(CurrentListItemIndex, CurrentListStyle);
                    double labelWidth = MeasureTextHelper(label, false, false, false, false, Infragistics.ParagraphStyle.Paragraph) + 5;

                    p.TextIndent = -labelWidth;
                    var tb = new TextBlock();
                    tb.FontFamily = GetResolvedFont(GetNativeFont(Infragistics.ParagraphStyle.Paragraph));
                    tb.FontWeight = FontWeight.FromOpenTypeWeight(GetFontWeight(Infragistics.ParagraphStyle.Paragraph, false));
                    tb.Text = label;
                    tb.TextAlignment = TextAlignment.Right;
                    tb.Padding = new Thickness(0, 0, 5, 0);
                    tb.MinWidth = labelWidth;
                    tb.Width = labelWidth;
                    

                    block.Child = tb;
                    p.Inlines.Add(block);

                    p.IsHyphenationEnabled = true;
                }
            }

            p.TextAlignment = paragraph.TextAlignment;
            ProcessInlines(p.Inlines, paragraph.Inlines);
            // The paragraph gets its pointer after its inlines are built, and it is then appended
            // to the current top block collection.
            SetTextPointer(p, paragraph);
            _blocks.Peek().Add(p);
        }

        protected override void VisitHorizontalRuleOverride(RichTextHorizontalRule horizontalRule)
        {
            // A 0-to-1 line stretched with Fill spans the available width. Its stroke and height
            // are bound to the Foreground and FontSize values it inherits from the document.
            var line = new Line { X1 = 0, Y1 = 0, X2 = 1, Y2 = 0, Stretch = Stretch.Fill, StrokeThickness = 1 };
            line.SetBinding(Shape.StrokeProperty, new Binding { RelativeSource = RelativeSource.Self, Path = new PropertyPath(TextElement.ForegroundProperty) });
            line.SetBinding(FrameworkElement.HeightProperty, new Binding { RelativeSource = RelativeSource.Self, Path = new PropertyPath(TextElement.FontSizeProperty) });

            var block = new BlockUIContainer(line);
            // This indent uses CurrentIndent, whereas paragraphs use TotalIndent.
            block.Margin = new Thickness(CurrentIndent, 0, 0, 0);
            SetTextPointer(block, horizontalRule);
            _blocks.Peek().Add(block);
        }

        protected override void VisitListOverride(RichTextList list)
        {
            base.VisitListOverride(list);
        }

        /// <summary>
        /// Square maps to Box, and any style not listed falls back to Disc.
        /// </summary>
        static TextMarkerStyle ToTextMarkerStyle(RichTextListStyle style)
        {
            switch (style)
            {
                case RichTextListStyle.Disc:
                    return TextMarkerStyle.Disc;
                case RichTextListStyle.Circle:
                    return TextMarkerStyle.Circle;
                case RichTextListStyle.Square:
                    return TextMarkerStyle.Box;
                case RichTextListStyle.Decimal:
                    return TextMarkerStyle.Decimal;
                case RichTextListStyle.LowerAlpha:
                    return TextMarkerStyle.LowerLatin;
                case RichTextListStyle.UpperAlpha:
                    return TextMarkerStyle.UpperLatin;
                case RichTextListStyle.LowerRoman:
                    return TextMarkerStyle.LowerRoman;
                case RichTextListStyle.UpperRoman:
                    return TextMarkerStyle.UpperRoman;
            }
            return TextMarkerStyle.Disc;
        }

        protected override void VisitListItemOverride(RichTextListItem listItem)
        {
            base.VisitListItemOverride(listItem);
        }
    }

    // Using the TextBlock measureOverride gives inaccurate value 
    // just due to spacing or visual just due to internal logic.
    class RichTextDocumentMeasureHelper : RichTextInlineBuilderBase
    {
        /// <summary>
        /// _maxWidth is the layout limit, where infinity means unlimited. _width and _height
        /// accumulate across visited blocks until Reset.
        /// </summary>
        double _maxWidth;
        double _width;
        double _height;

        TextBlock _tb;

        internal RichTextDocumentMeasureHelper(string contextId)
        :base(contextId, null)
        {
            _tb = new TextBlock();
            _tb.TextWrapping = TextWrapping.Wrap;
            _tb.Padding = new Thickness(0);

            Reset(0);
        }

        /// <summary>
        /// Call before each measurement to clear the totals. A maxWidth of 0 means unlimited width,
        /// while LimitWidth still receives the raw 0.
        /// </summary>
        internal void Reset(double maxWidth)
        {
            _width = _height = 0;
            LimitWidth = maxWidth;
            _maxWidth = maxWidth == 0 ? double.PositiveInfinity : maxWidth;
        }


        public double Width
        {
            get { return _width; }
        }

        public double Height
        {
            get { return _height; }
        }

        protected override void VisitParagraphOverride(RichTextParagraph paragraph)
        {
            // The shared TextBlock is restyled for each paragraph.
            _tb.InvalidateMeasure();

            _tb.Margin = new Thickness(0);
            _tb.FontSize = GetFontSize(paragraph.Style);
            _tb.FontFamily = GetResolvedFont(GetNativeFont(paragraph.Style));
            _tb.FontWeight = FontWeight.FromOpenTypeWeight(GetFontWeight(paragraph.Style, false));
            _tb.Padding = new Thickness(TotalIndent, 0, 0, 0);
            _tb.TextAlignment = paragraph.TextAlignment;
            ProcessInlines(_tb.Inlines, paragraph.Inlines);

            //*Important. The wrapping/Measure operation only works/returns correct value  if available width >= totalIndent 
            // This is not bad since this is only about pre-space which is subsequently rendered through pack in a stackpanel and/or thecell Panel. 
            // The problem here is that if this is negative it will return the same as when its equal to 0.
            // After the text is layed out the indent can still exceed the available width but will still render.

            // tell the text block that it is unlimited height
            double width = Math.Max(_maxWidth, TotalIndent);
            _tb.Measure(new Size(width, double.PositiveInfinity));
            // Sizes are rounded up so fractional layout sizes are never undercounted. For example,
            // 80.2 by 19.5 becomes 81 by 20.
            double w = Math.Ceiling(_tb.DesiredSize.Width);
            double h = Math.Ceiling(_tb.DesiredSize.Height);
            EnsureSize(w, h);

            // Clearing the inlines lets the next paragraph start from an empty TextBlock.
            _tb.Inlines.Clear();
        }

        protected override void VisitHorizontalRuleOverride(RichTextHorizontalRule horizontalRule)
        {
            // The 1pt thickness of horizontal rule is always scaled 
            int size = GetFontSize(Infragistics.ParagraphStyle.Paragraph);
            // A rule adds the indent as width and one paragraph font size as height.
            EnsureSize(TotalIndent, size);
        }

        /// <summary>
        /// Blocks stack vertically, so heights add up while the width keeps the maximum. Paragraphs
        /// of 80×20 and 50×30 give Width 80 and Height 50.
        /// </summary>
        void EnsureSize(double width, double height)
        {
            _height += height;
            if (width > _width)
            {
                _width = width;
            }
        }
    }
}
