/*
 * Visitors for rich text elements. The base visitor does no work, but it passes each specific
 * visit on to a more general one. Spans, hyperlinks, mentions and relative sizes go through
 * VisitSpan and VisitInline, runs and images go through VisitInline, and paragraphs, rules and
 * lists go through VisitBlock. Every chain ends in VisitElement, so overriding that one method
 * sees each element. The tree visitor instead descends into children by handing itself to each
 * child collection's Accept.
 */
namespace Infragistics
{
    /// <summary>
    /// Used internally
    /// </summary>
    public class RichTextElementVisitor : IRichTextElementVisitor
    {
        /// <summary>
        /// Does nothing here; it is the common end of every chain.
        /// </summary>
        protected virtual void VisitElement(RichTextElement textElement)
        {
        }
        protected virtual void VisitInline(RichTextInline inlineElement)
        {
            VisitElement(inlineElement);
        }
        protected virtual void VisitBlock(RichTextBlock block)
        {
            VisitElement(block);
        }

        // block elements
        public virtual void VisitLineBreak(RichTextLineBreak lineBreak)
        {
            // Line breaks and list items go straight to VisitElement and skip both VisitBlock and
            // VisitInline.
            VisitElement(lineBreak);
        }
        public virtual void VisitParagraph(RichTextParagraph paragraph)
        {
            VisitBlock(paragraph);
        }
        public virtual void VisitHorizontalRule(RichTextHorizontalRule horizontalRule)
        {
            VisitBlock(horizontalRule);
        }
        // inline elements
        public virtual void VisitRun(RichTextRun run)
        {
            VisitInline(run);
        }

        protected virtual void VisitSpan(RichTextSpan span)
        {
            VisitInline(span);
        }

        public virtual void VisitBold(RichTextBold bold)
        {
            VisitSpan(bold);
        }

        public virtual void VisitItalic(RichTextItalic italic)
        {
            VisitSpan(italic);
        }

        public virtual void VisitStrikeThrough(RichTextStrikeThrough strikeThrough)
        {
            VisitSpan(strikeThrough);
        }

        public virtual void VisitUnderline(RichTextUnderline underline)
        {
            VisitSpan(underline);
        }

        public virtual void VisitInlineImage(RichTextInlineImage image)
        {
            VisitInline(image);
        }

        public virtual void VisitHyperlink(RichTextHyperlink hyperlink)
        {
            VisitSpan(hyperlink);
        }

        public virtual void VisitMention(RichTextMention mention)
        {
            VisitSpan(mention);
        }

        public virtual void VisitRelativeSize(RichTextRelativeSize relativeSize)
        {
            VisitSpan(relativeSize);
        }

        public virtual void VisitListItem(RichTextListItem item)
        {
            VisitElement(item);
        }

        public virtual void VisitList(RichTextList list)
        {
            VisitBlock(list);
        }
    }

    /// <summary>
    /// Used internally
    /// </summary>
    public class RichTextElementTreeVisitor : RichTextElementVisitor
    {
        /// <summary>
        /// These overrides don't call base, so paragraphs, lists, list items and spans never reach
        /// VisitBlock, VisitInline or VisitElement here; only their children are visited.
        /// </summary>
        public override void VisitParagraph(RichTextParagraph paragraph)
        {
            paragraph.Inlines.Accept(this);
        }

        public override void VisitListItem(RichTextListItem item)
        {
            item.Blocks.Accept(this);
        }

        public override void VisitList(RichTextList list)
        {
            list.ListItems.Accept(this);
        }

        protected override void VisitSpan(RichTextSpan span)
        {
            // A span without inlines is skipped entirely.
            if (span.HasInlines)
            {
                span.Inlines.Accept(this);
            }
        }
    }
}
