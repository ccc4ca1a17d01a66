namespace Infragistics.Reveal.Controls.Navigation
{
	/// <summary>
	/// Defines possible values for widgets with scrollbars.
	/// </summary>
	[Xam.Widget]
	[Uwp.Widget]
	[Wpf.Widget]
	[DontHide]
	public enum ScrollbarStyle
	{
		/// <summary>
		/// The native scrollbar style.
		/// </summary>
		Default,
		/// <summary>
		/// The scrollbar style that is always rendered using overlay with fading in animation when mouse enters.
		/// </summary>
		Fading,
		/// <summary>
		/// The scrollbar style that is always rendered using overlay with fading in animation when mouse enters and shrinking width than the Fading.
		/// </summary>
		Thin
	}
}
