/*
 * Static text-view hooks for focus changes, on-screen keyboard height and an ignore flag; here the
 * keyboard height always resolves to 0 and the other calls have no effect.
 */
using System.Windows.Media.Effects;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
	public class NativeCPTextViewManager
	{
		public static void TextViewGotFocus( CPTextViewBase textView )
		{
		}

		public static void TextViewLostFocus( CPTextViewBase textView )
		{
		}

		public static double ResolveCurrentOnScreenKeybordHeight( string contextId, bool includeWhenShowing )
		{
			return 0;
		}

		public static void SetIgnore( string contextId, bool ignore )
		{
		}
	}
}
