namespace Infragistics.Reveal.Controls.Layouts
{
	/// <summary>
	/// Specifies the alignment of a popup.
	/// </summary>
	public enum PopupAlignment
	{
		/// <summary>
		/// Numbers are kept equal to the internal enum so values can be cast across.
		/// </summary>
		Auto = 0,
		Near = 1,
		Far = 2,
		Middle = 3
	}

	/// <summary>
	/// Specifies the animation used by a popup.
	/// </summary>
	public enum PopupAnimationType
	{
		GrowShrink = 0,
		FadeInOutSlide = 1
	}

	/// <summary>
	/// Specifies the direction in which a popup opens.
	/// </summary>
	public enum PopupDirection
	{
		/// <summary>
		/// Auto lets the popup choose; explicit values force a side.
		/// </summary>
		Auto = 0,
		Down = 1,
		Up = 2,
		Left = 3,
		Right = 4
	}

	/// <summary>
	/// Specifies the position of the popup pointer.
	/// </summary>
	public enum PopupPointerPosition
	{
		Auto = 0,
		Top = 1,
		Bottom = 2,
		Left = 3,
		Right = 4
	}
}
