/*
 * Block styles for rich text paragraphs: body, three heading levels and monospaced.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum ParagraphStyle
	{
		Paragraph,
		Heading1,
		Heading2,
		Heading3,
		Monospaced
	}

}
