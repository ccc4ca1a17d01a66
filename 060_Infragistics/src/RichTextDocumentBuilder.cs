/*
 * Converts a RichTextEditorDocument, which is JSON blocks plus plain text, into a RichTextDocument
 * element tree. With no blocks, each line of the plain text becomes one paragraph. Otherwise the
 * visitor overrides walk the JSON while the builder keeps stacks of block collections, inline
 * collections, lists and open formatting spans, and each new element is appended to whatever
 * collection is on top. Runs hold offsets into the plain text, and their bold, italic, underline,
 * strike and size flags become nested spans that are closed and reopened as the flags change
 * between consecutive runs. Links, mentions, images and the end of an inline list close all open
 * spans.
 */
using System;
using System.Collections.Generic;
using System.Windows;

namespace Infragistics
{
    internal class RichTextDocumentBuilder : RichTextEditorDocumentVisitor
    {
        #region Fields

        /// <summary>
        /// One cached builder. FromEditorDocument clears this slot while it uses the builder and
        /// stores it back when done.
        /// </summary>
        private static RichTextDocumentBuilder _builder;

        /// <summary>
        /// Plain text of the editor document being converted; run offsets and lengths index into
        /// it. It is set only for the duration of FromEditorDocument.
        /// </summary>
        private string _text;
        /// <summary>
        /// Callback that decides whether a mention id refers to the current user. It is set only
        /// during a conversion and may be null.
        /// </summary>
        private BoolForObjectBlock _mentionIncludesMe;
        private string _contextId;
        /// <summary>
        /// Spans closed only because they sat inside a span being closed. They are reopened as
        /// empty copies once the closing is done, and cleared after each run.
        /// </summary>
        private CPList/*<RichTextSpan>*/ _temp;

        /// <summary>
        /// Stack of open formatting spans. New inlines go into the Inlines of the top span; when
        /// this stack is empty, they go into the top of _inlines.
        /// </summary>
        private CPList/*<RichTextSpan>*/ _spans;
        /// <summary>
        /// Stack of inline collections owned by the enclosing paragraph, link or mention.
        /// </summary>
        private CPList/*<RichTextInline>*/ _inlines;
        /// <summary>
        /// Stack of block collections. The output document's blocks are at the bottom, and list
        /// item block collections sit above them.
        /// </summary>
        private CPList/*<RichTextBlock>*/ _blocks;
        /// <summary>
        /// Stack of lists being built; list items are added to the top entry.
        /// </summary>
        private CPList /*<RichTextList>*/ _lists;

        #endregion //Fields

        #region Constructors

        public RichTextDocumentBuilder(string contextId)
            : base(false)
        {
            _contextId = contextId;
            _temp = new CPList();
            _spans = new CPList();
            _inlines = new CPList();
            _blocks = new CPList();
            _lists = new CPList();
        }
        #endregion //Constructors

        #region Properties
        public string ContextId
        {
            get { return _contextId; }
        }
        #endregion //Properties

        #region Methods
        /// <summary>
        /// Builds a new document on each call. The editor document must not be null, because its
        /// PlainText and Blocks are read straight away.
        /// </summary>
        public static RichTextDocument FromEditorDocument(string contextId, RichTextEditorDocument editorDocument, BoolForObjectBlock mentionIncludesMe)
        {
            RichTextDocument document = new RichTextDocument();

            string text = editorDocument.PlainText;
            var blocks = editorDocument.Blocks;

            
            //in case there are blocks but no text, initialize so we don't crash
            if (CPStringUtility.IsNullOrEmpty(text))
            {
                // A null or empty text becomes "", so the Split below and the run Substring calls
                // work on a real string.
                text = "";
            }

            // Plain-text path: text with one NewLine separator gives two paragraphs, each holding
            // a single run, and an empty text still gives one empty paragraph.
            if (blocks == null || blocks.Count == 0)
            {
                //act as if no blocks were defined,
                //we are going to create 1 paragraph per line of text
                var lines = NativeStringUtility.Split(text, RichTextEditorDocument.NewLine);
                for (int i = 0; i < lines.Length; i++)
                {
                    RichTextParagraph paragraph = new RichTextParagraph();
                    var line = lines[i];                    
                    paragraph.Inlines.Add(new RichTextRun(line));
                    document.Blocks.Add(paragraph);
                }
            }
            else
            {
                //we have a RichTextEditorDocument that has some custom blocks
                //as there might be custom stuff like images, etc
                //lets synchronize everything
                var builder = _builder;
                // When the slot is empty a new builder is made. Otherwise the cached one is taken
                // and the slot is cleared, so a nested conversion started during this visit gets
                // its own builder and does not share these stacks.
                if (builder == null)
                {
                    builder = new RichTextDocumentBuilder(contextId);
                }
                else
                {
                    builder._contextId = contextId;
                    _builder = null;
                }

                // The output document's block collection becomes the bottom of the block stack, so
                // top-level paragraphs, rules and lists land in it; ExitBlocks removes it again
                // afterwards.
                builder.EnterBlocks(document.Blocks);
                
                // The previous text and callback are saved and put back after the visit, so the
                // cached builder does not keep this call's text or callback.
                var cachedText = builder._text;
                builder._text = text;
                
                var cachedMentionIncludesMe = builder._mentionIncludesMe;
                builder._mentionIncludesMe = mentionIncludesMe;
                
                builder.VisitDocument(editorDocument);

                builder.ExitBlocks(document.Blocks);

                builder._text = cachedText;
                builder._mentionIncludesMe = cachedMentionIncludesMe;

                _builder = builder;
            }
            return document;
        }

        #region Paragraphs
        /// <summary>
        /// A missing or unrecognised alignment value falls back to Left. The paragraph's inline
        /// collection is on top of the inline stack while its children are visited, so runs, links
        /// and images land in it.
        /// </summary>
        public override void VisitParagraph(CPJSONObject json, ParagraphStyle style)
        {
            //align comes first!
            RichTextParagraph para = new RichTextParagraph();
            string textAlign = json.ResolveStringForKey(RichTextEditorDocument.AlignKey);
            if (RichTextEditorDocument.AlignRight == textAlign)
            {
                para.TextAlignment = TextAlignment.Right;
            }
            else if (RichTextEditorDocument.AlignCenter == textAlign)
            {
                para.TextAlignment = TextAlignment.Center;
            }
            else
            {
                para.TextAlignment = TextAlignment.Left;
            }

            para.Style = style;
            _inlines.Add(para.Inlines);
            base.VisitParagraph(json, style);
            // The paragraph is added to the current block collection only after its children are
            // built; that collection is the document's blocks or the enclosing list item's blocks.
            AddBlock(json, para);
            _inlines.Remove(para.Inlines);
        }

        /// <summary>
        /// After the base visit of an inline list, all open spans are closed and the run formatting
        /// state is reset, so formatting does not carry into the next paragraph or list item.
        /// </summary>
        public override void VisitInlines(CPList inlines)
        {
            base.VisitInlines(inlines);
            EnterNonTextInline();
        }

        /// <summary>
        /// The indent is copied only when it is positive, so zero and negative values leave the
        /// block's default.
        /// </summary>
        private void AddBlock(CPJSONObject json, RichTextBlock rtBlock)
        {
            int indent = json.ResolveIntegerForKey(RichTextEditorDocument.IndentKey);
            if (indent > 0)
            {
                rtBlock.Indent = indent;
            }
            CurrentBlocks.Add(rtBlock);
        }
        #endregion //Paragraphs

        #region Horizontal Rule

        public override void VisitHorizontalRule(CPJSONObject hr)
        {
            AddBlock(hr, new RichTextHorizontalRule());
        }
        #endregion //Horizontal Rule

        #region Runs
        //some indices
        private int currentBits = 0;
        private const int BOLD = 1;
        private const int ITALIC = 2;
        private const int UNDERLINE = 4;
        private const int STRIKE = 8;
        private const int SIZE = 16;

        /// <summary>
        /// Size and colour strings of the previous run. They are compared with the next run's
        /// values to detect changes, and reset to null by EnterNonTextInline.
        /// </summary>
        private string currentSize;
        private string currentFc;
        private string currentBc;

        /// <summary>
        /// Works out, from the difference between the previous run's formatting and this run's,
        /// which spans to close and which to open, then adds the text slice to the innermost open
        /// span.
        /// </summary>
        public override void VisitRun(CPJSONObject r)
        {
            int offset = r.ResolveIntegerForKey(RichTextEditorDocument.OffsetKey);
            int length = r.ResolveIntegerForKey(RichTextEditorDocument.LengthKey);

            bool bold = r.ResolveBoolForKey(RichTextEditorDocument.BoldKey);
            bool italic = r.ResolveBoolForKey(RichTextEditorDocument.ItalicKey);
            bool underline = r.ResolveBoolForKey(RichTextEditorDocument.UnderlineKey);
            bool strikethrough = r.ResolveBoolForKey(RichTextEditorDocument.StrikeThroughKey);

            string size = r.ResolveStringForKey(RichTextEditorDocument.SizeKey);

            string fcString = r.ResolveStringForKey(RichTextEditorDocument.ForeColorKey);
            string bcString = r.ResolveStringForKey(RichTextEditorDocument.BackColorKey);

            CPThemeColor fc = RichTextDocumentUtilities.ParseWebColor(_contextId, fcString);
            CPThemeColor bc = RichTextDocumentUtilities.ParseWebColor(_contextId, bcString);

            int newBits = 0;
            if (bold)
            {
                newBits |= BOLD;
            }
            if (italic)
            {
                newBits |= ITALIC;
            }
            if (underline)
            {
                newBits |= UNDERLINE;
            }
            if (strikethrough)
            {
                newBits |= STRIKE;
            }

            // Example: open bold|italic (3) and new bold|underline (5) give spanToRemove = 3 & ~5
            // = 2 (italic) and spanToAdd = ~3 & 5 = 4 (underline), so bold stays open.
            int spanToRemove = (currentBits & ~newBits);
            int spanToAdd = (~currentBits & newBits);

            bool sizeChanged = !CPStringUtility.AreStringsEqual(size, currentSize);

            // Underline and strike spans carry the run colours through SetColor, so when a colour
            // changes they are closed and reopened even if the flag stays set. Bold and italic
            // carry no colour and are left alone.
            bool colorsChanged = !CPStringUtility.AreStringsEqual(fcString, currentFc) || !CPStringUtility.AreStringsEqual(bcString, currentBc);
            if (colorsChanged)
            {
                //if the underline and strikethrough don't change
                //we must re-create the spans to force color updates
                if ((currentBits & UNDERLINE) == UNDERLINE &&
                    underline)
                {
                    spanToRemove |= UNDERLINE;
                    spanToAdd |= UNDERLINE;
                }

                if ((currentBits & STRIKE) == STRIKE &&
                    strikethrough)
                {
                    spanToRemove |= STRIKE;
                    spanToAdd |= STRIKE;
                }
            }

            //pop size first
            if (sizeChanged && !CPStringUtility.IsNullOrEmpty(currentSize))
            {
                PopSpan(typeof(RichTextRelativeSize), _temp);
            }

            if (spanToRemove != 0)
            {
                if ((spanToRemove & BOLD) == BOLD)
                {
                    PopSpan(typeof(RichTextBold), _temp);
                }
                if ((spanToRemove & ITALIC) == ITALIC)
                {
                    PopSpan(typeof(RichTextItalic), _temp);
                }
                if ((spanToRemove & UNDERLINE) == UNDERLINE)
                {
                    PopSpan(typeof(RichTextUnderline), _temp);
                }
                if ((spanToRemove & STRIKE) == STRIKE)
                {
                    PopSpan(typeof(RichTextStrikeThrough), _temp);
                }
            }

            // PopSpan fills _temp innermost first, so walking it from the end reopens the
            // outermost span first and keeps the original nesting. Each span is reopened as an
            // empty copy made by CreateEmpty.
            for (int i = _temp.Count - 1; i >= 0; i--)
            {
                RichTextSpan temp = (RichTextSpan)_temp[i];
                PushSpan(temp.CreateEmpty());
            }
            _temp.Clear();

            // A null or empty size opens no size span; FontSizeLarge maps to Large, FontSizeSmall
            // to Small, and any other value to Medium.
            if (sizeChanged && !CPStringUtility.IsNullOrEmpty(size))
            {
                RichTextRelativeFontSize semanticSize;
                if (size == RichTextEditorDocument.FontSizeLarge)
                {
                    semanticSize = RichTextRelativeFontSize.Large;
                }
                else if (size == RichTextEditorDocument.FontSizeSmall)
                {
                    semanticSize = RichTextRelativeFontSize.Small;
                }
                else
                {
                    semanticSize = RichTextRelativeFontSize.Medium;
                }

                PushSpan(new RichTextRelativeSize(semanticSize));
            }

            // New spans are pushed in a fixed order: size, then bold, italic, underline and
            // strike, each nested in the one before.
            if (spanToAdd != 0)
            {
                if ((spanToAdd & BOLD) == BOLD)
                {
                    PushSpan(new RichTextBold());
                }

                if ((spanToAdd & ITALIC) == ITALIC)
                {
                    PushSpan(new RichTextItalic());
                }

                if ((spanToAdd & UNDERLINE) == UNDERLINE)
                {
                    PushSpan((RichTextSpan)SetColor(new RichTextUnderline(), fc, fcString, bc, bcString));
                }

                if ((spanToAdd & STRIKE) == STRIKE)
                {
                    PushSpan((RichTextSpan)SetColor(new RichTextStrikeThrough(), fc, fcString, bc, bcString));
                }
            }

            currentFc = fcString;
            currentBc = bcString;
            currentSize = size;
            // The result equals newBits, because the extra bits added for colour changes are in
            // newBits too; for example (3 & ~2) | 5 = 5.
            currentBits = (currentBits & ~spanToRemove) | newBits;



            // Only runs with a non-negative offset and a positive length produce text, but the
            // formatting state above is updated for every run. The slice is clamped to the text:
            // with a length of 10, offset 8 and length 5 give Substring(8, 2), and offset 12 gives
            // "".
            if (offset >= 0 && length > 0)
            {
                RichTextRun text = new RichTextRun();
                text.Text = offset < _text.Length ? CPStringUtility.Substring(_text, offset, Math.Min(length, _text.Length - offset)) : "";
                SetColor(text, fc, fcString, bc, bcString);
                CurrentInlines.Add(text);
            }
        }

        /// <summary>
        /// Stores both the parsed theme colour and its source string on the element, so the raw
        /// colour value is kept along with the resolved one.
        /// </summary>
        private RichTextInline SetColor(RichTextInline item, 
            CPThemeColor foreground, string fc, CPThemeColor background, string bc)
        {
            item.Foreground = foreground;
            item.ForegroundSource = fc;
            item.Background = background;
            item.BackgroundSource = bc;
            return item;
        }

        /// <summary>
        /// Resets the run state so the next run reopens every span it needs. PopSpan(null, null)
        /// discards empty spans and clears the whole span stack at the first span that has content.
        /// </summary>
        private void EnterNonTextInline()
        {
            currentBits = 0;
            currentSize = null;
            currentBc = null;
            currentFc = null;
            PopSpan(null, null);
        }
        #endregion //Runs

        #region Line Breaks
        /// <summary>
        /// A line break goes into the innermost open span and does not reset formatting, unlike
        /// links, mentions and images.
        /// </summary>
        public override void VisitLineBreak(CPJSONObject lb)
        {
            CurrentInlines.Add(new RichTextLineBreak());
        }
        #endregion //Line Breaks

        #region Links
        /// <summary>
        /// Open spans are closed before the link, so the link sits directly in the current inline
        /// collection. The link gets the context's link colour, and its inner runs are built into
        /// its own Inlines.
        /// </summary>
        public override void VisitLink(CPJSONObject l)
        {
            EnterNonTextInline();

            RichTextHyperlink link = new RichTextHyperlink();
            link.Uri = l.ResolveStringForKey(RichTextEditorDocument.LinkUriKey);
            link.Foreground = RichTextDocumentUtilities.GetLinkColor(_contextId);

            _inlines.Add(link.Inlines);
            base.VisitLink(l);
            _inlines.Remove(link.Inlines);

            // A link with no inlines is dropped. The action opens the link's Uri through the UI
            // utility of the builder's ContextId.
            if (link.Inlines.Count > 0)
            {
                CPWeakObject weakLink = new CPWeakObject(link);
                link.Action = new ExecutionBlock(
                    () =>
                    {
                        var link1 = (RichTextHyperlink)weakLink.Value;
                        UIUtility.Utility(ContextId).OpenUrl(link1.Uri);
                    });


                CurrentInlines.Add(link);
            }
        }
        #endregion //Links

        #region Mentions
        /// <summary>
        /// A mention gets the "my mention" colour only when the callback is set and returns true
        /// for its id; otherwise it gets the default mention colour.
        /// </summary>
        public override void VisitMention(CPJSONObject m)
        {
            EnterNonTextInline();

            RichTextMention mention = new RichTextMention();
            mention.Id = m.ResolveStringForKey(RichTextEditorDocument.MentionIdKey);
            
            var isMe = _mentionIncludesMe != null && _mentionIncludesMe(mention.Id);
            CPThemeColor fg = null;

            if (isMe)
            {
                fg = RichTextDocumentUtilities.GetMyMentionColor(_contextId);
            }
            else
            {
                fg = RichTextDocumentUtilities.GetDefaultMentionColor(_contextId);
            }

            mention.Foreground = fg;

            _inlines.Add(mention.Inlines);
            base.VisitMention(m);
            _inlines.Remove(mention.Inlines);
            // A mention with no inlines is dropped. A mention of the current user is added wrapped
            // in a bold span; any other mention is added as it is.
            if (mention.Inlines.Count > 0)
            {
                if (isMe)
                {
                    RichTextBold bold = new RichTextBold(mention);
                    CurrentInlines.Add(bold);
                }
                else
                {
                    CurrentInlines.Add(mention);
                }
                
            }
        }
        #endregion //Mentions

        #region Images
        /// <summary>
        /// The image is added even without a source, and src is set only when the string is
        /// non-empty. The layout size is set only when both observed dimensions are positive.
        /// </summary>
        public override void VisitImage(CPJSONObject i)
        {
            EnterNonTextInline();
            RichTextInlineImage img = new RichTextInlineImage();

            var textSrc = i.ResolveStringForKey(RichTextEditorDocument.ImageSrcKey);
            if (!CPStringUtility.IsNullOrEmpty(textSrc))
            {
                img.Image = new RichTextImage(textSrc);
            }
            
            int width = i.ResolveIntegerForKey(RichTextEditorDocument.ImageWidthKey);
            int height = i.ResolveIntegerForKey(RichTextEditorDocument.ImageHeightKey);

            int actualWidth = i.ResolveIntegerForKey(RichTextEditorDocument.ImageActualWidthKey);
            int actualHeight = i.ResolveIntegerForKey(RichTextEditorDocument.ImageActualHeightKey);

            if (actualWidth > 0 && actualHeight > 0)
            {
                int maxImageExtent = RichTextDocumentUtilities.MaxImageExtent;

                double newWidth = width;
                double newHeight = height;
                if (newWidth > 0)
                {
                    //ref​
                    //If ​width​ is present add the 
                    //width​ and the scaledheight =  ( ( specified | observed )width / observed width) * observed height
                    //disregard if scaledheight > MaxImageExtent
                    if (newHeight <= 0)
                    {
                        // Example: width 200 with observed 400x300 and no height gives a height of
                        // 200 / 400 * 300 = 150.
                        newHeight = (double)width / actualWidth * actualHeight;
                    }
                }
                else if (newHeight > 0)
                {
                    //ref​
                    //if width is absent and height is present check if 
                    //scaledwidth ( = specified | observedwidth ) <  MaxImageExtent then accept otherwise reject
                    newWidth = (double)height / actualHeight * actualWidth;
                }
                else
                {
                    //ref​
                    //The data layer if width and height are absent are calculated as
                    //( ( min ( 1, (MaxExtentWith / observedWidth ) , MaxExtentHeight / observedHeight) ) * | specified​ observed )​Width
                    //( ( min ( 1, (MaxExtentWith / observedWidth ) , MaxExtentHeight / observedHeight) ) * | specified​ observed )​Height
                    //where ​~ is used to show that these are 96 DPI independent pixels.
                    double ratio = Math.Min(1, (double)maxImageExtent / Math.Max(actualWidth, actualHeight));
                    // The image is scaled down so its larger side fits the extent and is never
                    // scaled up. Example, if MaxImageExtent were 500: observed 1000x400 gives
                    // ratio 0.5, so 500x200.
                    newWidth = actualWidth * ratio;
                    newHeight = actualHeight * ratio;
                }

                if (newWidth > maxImageExtent || newHeight > maxImageExtent)
                {
                    //ref​
                    //If the effective height and specified width are both present and that width > MaxImageXtent then 
                    //specifiedWidth = MaxImageXtent
                    //calculatedHeight = specifiedHeight * ( MaxImageXtent / specifiedWidth )
                    //if calculatedheight >MaxImageXtent then
                    //specifiedHeight = MaxImageXtent
                    //calculatedWidth = specifiedWidth * (MaxImageXtent / specifiedheight )
                    //store these as the ImageWidth and ImageHeight for that image​
                    double ratio = Math.Max(newWidth / maxImageExtent, newHeight / maxImageExtent);
                    // Both sides are divided by the larger overflow ratio, which keeps the aspect
                    // ratio. Example, if the extent were 500: 600x300 gives ratio 1.2, so 500x250.
                    newWidth /= ratio;
                    newHeight /= ratio;
                }

                width = (int)Math.Round(newWidth);
                height = (int)Math.Round(newHeight);

                // The rounded sizes are passed through Densify before they become the layout size.
                width = (int)NativeUIUtility.Utility().Densify(width);
                height = (int)NativeUIUtility.Utility().Densify(height);

                img.LayoutWidth = width;
                img.LayoutHeight = height;
            }

            CurrentInlines.Add(img);
        }
        #endregion //Images

        #region Indenting
        private RichTextCollection<RichTextBlock> CurrentBlocks
        {
            get
            {
                // This property needs at least one entry on the block stack, which
                // FromEditorDocument provides by entering the document's blocks before visiting.
                return _blocks[_blocks.Count - 1] as RichTextCollection<RichTextBlock>;
            }
        }
        private RichTextCollection<RichTextInline> CurrentInlines
        {
            get
            {
                // The innermost open span takes precedence over the enclosing paragraph, link or
                // mention collection.
                if (_spans.Count > 0)
                {
                    return ((RichTextSpan)_spans[_spans.Count - 1]).Inlines;
                }
                return _inlines[_inlines.Count - 1] as RichTextCollection<RichTextInline>;
            }
        }

        /// <summary>
        /// The span is added to the current inlines first and then becomes the current container,
        /// so the next inlines go inside it.
        /// </summary>
        private void PushSpan(RichTextSpan span)
        {
            CurrentInlines.Add(span);
            _spans.Add(span);
        }

        /// <summary>
        /// Closes spans from the innermost outward down to the first span of spanType. Spans above
        /// it that have content are recorded in tempSpans for reopening. If no open span has that
        /// type, every span on the stack is popped.
        /// </summary>
        private void PopSpan(Type spanType, CPList tempSpans)
        {
            //check the tempSpans first
            if (tempSpans != null)
            {
                // If a span of this type was already closed as a side effect and is waiting to be
                // reopened, it is removed from the waiting list instead, so it is not reopened.
                for (int i = tempSpans.Count - 1; i >= 0; i--)
                {
                    if (tempSpans[i].GetType() == spanType)
                    {
                        tempSpans.RemoveAt(i);
                        return;
                    }
                }
            }
            //go backwards so we pop inner most first
            //keep track of what we need to pop and push again
            //after we pop the spans. Push them again at the end when we are done.
            for (int i = _spans.Count - 1; i >= 0; i--)
            {
                RichTextSpan toRemove = (RichTextSpan)_spans[i];
                _spans.RemoveAt(i);

                // An empty span is removed from its parent; it is always the parent's last inline
                // because it was the most recently opened container.
                if (toRemove.Inlines.Count == 0)
                {
                    CurrentInlines.RemoveAt(CurrentInlines.Count - 1);
                }
                else if (spanType == null)
                {
                    //pop everything, just clear
                    //this can happen when we reach a non text inline, etc
                    _spans.Clear();
                    return;
                }

                if (toRemove.GetType() == spanType)
                {
                    break;
                }
                else if (toRemove.Inlines.Count > 0)
                {
                    tempSpans.Add(toRemove);
                }
            }
        }

        private void EnterBlocks(RichTextCollection<RichTextBlock> blocks)
        {
            _blocks.Add(blocks);
        }

        private void ExitBlocks(RichTextCollection<RichTextBlock> blocks)
        {
            _blocks.Remove(blocks);
        }
        #endregion //Indenting

        #region Lists
        private RichTextList CurrentList
        {
            get { return _lists.Count == 0 ? null : (RichTextList)_lists[_lists.Count - 1]; }
        }

        private void EnterList(RichTextList list)
        {
            _lists.Add(list);
        }

        private void ExitList(RichTextList list)
        {
            _lists.Remove(list);
        }

        /// <summary>
        /// The list is on the list stack while its items are visited and is added as a block only
        /// after they are built; a missing style falls back to the bullet default.
        /// </summary>
        public override void VisitBulletList(CPJSONObject li)
        {
            RichTextList list = new RichTextList();
            string style = li.ResolveStringForKey(RichTextEditorDocument.ListStyleKey);
            list.Style = ToListStyle(style, RichTextEditorDocumentVisitor.DefaultBulletListStyle);
            EnterList(list);
            base.VisitBulletList(li);
            ExitList(list);
            AddBlock(li, list);
        }

        public override void VisitNumberList(CPJSONObject li)
        {
            RichTextList list = new RichTextList();
            string style = li.ResolveStringForKey(RichTextEditorDocument.ListStyleKey);
            list.Style = ToListStyle(style, RichTextEditorDocumentVisitor.DefaultNumberListStyle);

            // Start is set only when the key is present, so a missing key leaves the list's
            // default start.
            if (li.ContainsKey(RichTextEditorDocument.ListStartKey))
            {
                list.Start = li.ResolveIntegerForKey(RichTextEditorDocument.ListStartKey);
            }
            EnterList(list);
            base.VisitNumberList(li);
            ExitList(list);
            AddBlock(li, list);
        }

        /// <summary>
        /// The item's block collection is on top of the block stack while its content is visited,
        /// so paragraphs and nested lists inside it land there. The item is added to the current
        /// list afterwards.
        /// </summary>
        public override void VisitListItem(CPJSONObject json)
        {
            RichTextListItem item = new RichTextListItem();
            EnterBlocks(item.Blocks);
            base.VisitListItem(json);
            ExitBlocks(item.Blocks);
            CurrentList.ListItems.Add(item);
        }
        #endregion //Lists
        #endregion //Methods
    }
}
