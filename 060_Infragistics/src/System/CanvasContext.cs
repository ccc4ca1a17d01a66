/*
 * Wraps a WPF DrawingContext in a public, settable field.
 */
using System.Windows.Media;

namespace System
{
	public class CanvasContext
	{
		public DrawingContext Context;
	}
}
