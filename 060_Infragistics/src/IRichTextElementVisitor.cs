/*
 * Visitor over typed rich text elements, with one Visit method per element class, so code that
 * walks an element tree chooses behaviour by overload rather than by type tests. It covers inline
 * formatting wrappers (bold, italic, strike-through, underline, relative size), leaf content
 * (runs, line breaks, images, hyperlinks, mentions, rules) and block structure (paragraphs, lists,
 * list items).
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface IRichTextElementVisitor
	{
		void VisitLineBreak (RichTextLineBreak lineBreak);
		void VisitRun (RichTextRun run);
		void VisitBold (RichTextBold bold);
		void VisitItalic (RichTextItalic italic);
		void VisitStrikeThrough (RichTextStrikeThrough strikeThrough);
		void VisitUnderline (RichTextUnderline underline);
		void VisitParagraph (RichTextParagraph paragraph);
		void VisitInlineImage (RichTextInlineImage image);
		void VisitHyperlink (RichTextHyperlink hyperlink);
		void VisitMention (RichTextMention mention);
		void VisitRelativeSize (RichTextRelativeSize relativeSize);
		void VisitHorizontalRule (RichTextHorizontalRule horizontalRule);
		void VisitList (RichTextList list);
		void VisitListItem (RichTextListItem list);
	}
}
