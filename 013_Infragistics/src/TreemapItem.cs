/*
 * One hit-test result: an item's value, label, rectangle, node index, depth and color.
 */
using System.Windows.Media;

namespace Infragistics
{
	public class TreemapItem
	{
		public double value;
		public string label;
		public float x;
		public float y;
		public float w;
		public float h;
		public int index;
		public int depth;
		public Color color;
	}
}
