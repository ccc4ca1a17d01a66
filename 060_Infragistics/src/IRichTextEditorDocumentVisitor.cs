/*
 * Internal visitor over a rich text document stored as CPJSONObject nodes: paragraphs with their
 * ParagraphStyle, inline lists, runs, line breaks, mentions, links, images, horizontal rules, list
 * items, and numbered and bulleted lists.
 */
#region Usings
#endregion


namespace Infragistics
{
	interface IRichTextEditorDocumentVisitor
	{

		void VisitParagraph (CPJSONObject p, ParagraphStyle style);
		void VisitInlines (CPList inlines);
		void VisitRun (CPJSONObject r);
		void VisitLineBreak (CPJSONObject lb);
		void VisitMention (CPJSONObject m);
		void VisitLink (CPJSONObject l);
		void VisitImage (CPJSONObject i);
		void VisitHorizontalRule (CPJSONObject hr);
		void VisitListItem (CPJSONObject hr);
		void VisitNumberList (CPJSONObject hr);
		void VisitBulletList (CPJSONObject hr);
	}

}
