/*
 * Managed mirror of the Win32 WINDOWPLACEMENT structure, where sequential layout keeps the field
 * order for marshaling.
 */
using System;
using System.Runtime.InteropServices;
#region Usings
#endregion


namespace Infragistics
{
	[StructLayout(LayoutKind.Sequential)]
	[System.Serializable]
	public struct WINDOWPLACEMENT
	{
		/// <summary>
		/// Must be set to the structure's byte size before the native call.
		/// </summary>
		public int length;
		public int flags;
		public int showCmd;
		public POINT minPosition;
		public POINT maxPosition;
		public RECT normalPosition;
	}

}
