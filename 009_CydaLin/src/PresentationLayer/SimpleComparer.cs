/*
 * Orders tree layout vertices by the number embedded in their SimpleData keys.
 */
using System.Collections.Generic;
using Northwoods.GoXam.Layout;

namespace CydaLin.PresentationLayer
{
	public class SimpleComparer : IComparer<TreeVertex>
	{
		#region IComparer implementation

		public int Compare(TreeVertex x, TreeVertex y)
		{
			SimpleData data1 = x.Node.Data as SimpleData;
			SimpleData data2 = y.Node.Data as SimpleData;
			// The "Node" text is removed and the rest parsed, so "Node12" becomes 12 and sorts
			// after "Node9", which a plain string comparison would not do.
			var itemNumber1 = int.Parse(data1.Key.Replace("Node", ""));
			var itemNumber2 = int.Parse(data2.Key.Replace("Node", ""));

			return itemNumber1.CompareTo(itemNumber2);
		}

		#endregion

	}
}
