/*
 * Visual styles for icon buttons, including bordered, accent, link and small variants.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPIconButtonStyle
	{
		Standard,
		Bordered,
		BorderedSmall,
		Accent,
		AccentSmall,
		Minimal,
		Link,
		StandardLink,
		AccentSquare
	}

}
