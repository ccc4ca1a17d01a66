/*
 * Font size steps relative to the base text: medium, small and large.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum RichTextRelativeFontSize
	{
		Medium,
		Small,
		Large
	}

}
