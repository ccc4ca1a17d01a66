/*
 * Holds an integer start location and length describing a span.
 */
namespace Infragistics
{
	public class CPRange
	{
		public int Location;
		public int Length;

		public CPRange(int loc, int len)
		{
			Location = loc;
			Length = len;
		}
	}
}
