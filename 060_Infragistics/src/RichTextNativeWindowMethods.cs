/*
 * Imports from the Win32 Input Method Manager, with the notification codes used to drive IME
 * composition for a window handle. Each context obtained from ImmGetContext must be given back
 * through ImmReleaseContext with the same window handle.
 */
using System;
using System.Runtime.InteropServices;
#region Usings
#endregion


namespace Infragistics
{
	static class RichTextNativeWindowMethods
	{
		/// <summary>
		/// Index values passed with NI_COMPOSITIONSTR to complete, convert, revert or cancel the
		/// current composition string.
		/// </summary>
		internal const int CPS_COMPLETE = 0x0001;
		internal const int CPS_CONVERT = 0x0002;
		internal const int CPS_REVERT = 0x0003;
		internal const int CPS_CANCEL = 0x0004;

		internal const int NI_OPENCANDIDATE = 0x0010;
		internal const int NI_CLOSECANDIDATE = 0x0011;
		internal const int NI_SELECTCANDIDATESTR = 0x0012;
		internal const int NI_CHANGECANDIDATELIST = 0x0013;
		internal const int NI_FINALIZECONVERSIONRESULT = 0x0014;
		internal const int NI_COMPOSITIONSTR = 0x0015;
		internal const int NI_SETCANDIDATE_PAGESTART = 0x0016;
		internal const int NI_SETCANDIDATE_PAGESIZE = 0x0017;
		internal const int NI_IMEMENUSELECTED = 0x0018;

		/// <summary>
		/// Returns a zero handle when the window has no input context.
		/// </summary>
		[DllImport("imm32.dll")]
		internal static extern IntPtr ImmGetContext (IntPtr hWnd);

		[DllImport("imm32.dll")]
		internal static extern bool ImmNotifyIME ( IntPtr hIMC, int dwAction, int dwIndex, int dwValue );

		[DllImport("imm32.dll")]
		internal static extern bool ImmReleaseContext ( IntPtr hWnd, IntPtr hIMC );
	}
}
