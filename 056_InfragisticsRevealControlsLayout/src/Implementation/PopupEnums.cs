using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Specifies the alignment of a popup.
	/// </summary>
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	[DontHide]
	internal enum PopupAlignment
	{
		/// <summary>
		/// Auto leaves the choice to the popup; the other values pin it.
		/// </summary>
		Auto = 0,
		Near = 1,
		Far = 2,
		Middle = 3
	}

	/// <summary>
	/// Specifies the animation used by a popup.
	/// </summary>
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	[DontHide]
	internal enum PopupAnimationType
	{
		/// <summary>
		/// Values match the public PopupAnimationType, so casts between the two keep their meaning.
		/// </summary>
		GrowShrink = 0,
		FadeInOutSlide = 1
	}

	/// <summary>
	/// Specifies the direction in which a popup opens.
	/// </summary>
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	[DontHide]
	internal enum PopupDirection
	{
		/// <summary>
		/// Values match the public PopupDirection one for one.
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
	[XamWidget]
	[WpfWidget]
	[UwpWidget]
	[DontHide]
	internal enum PopupPointerPosition
	{
		/// <summary>
		/// Values match the public PopupPointerPosition one for one.
		/// </summary>
		Auto = 0,
		Top = 1,
		Bottom = 2,
		Left = 3,
		Right = 4
	}
}
