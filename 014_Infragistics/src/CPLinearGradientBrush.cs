/*
 * Holds a linear gradient's colors, stops, and start and end points; it has no behavior.
 */
using System.Runtime.CompilerServices;

namespace Infragistics
{
	public class CPLinearGradientBrush
	{
		public CPList Colors { get; set; }

		public CPList Stops { get; set; }

		public NativePoint Start = default(NativePoint);

		public NativePoint End = default(NativePoint);

		public CPLinearGradientBrush()
		{
		}
	}
}
