/*
 * Lists the haptic feedback events raised during drag operations.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPHapticType
	{
		DragStart,
		DragSwap,
		DragLeave,
		DragEnter
	}

}
