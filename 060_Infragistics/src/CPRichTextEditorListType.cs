/*
 * Distinguishes plain text lists from mention lists in the rich text editor.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPRichTextEditorListType
	{
		Text,
		Mention
	}

}
