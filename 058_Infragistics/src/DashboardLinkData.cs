/*
 * Holds a link's position index and display title in two public fields.
 */
using System;

namespace Infragistics
{
	public class DashboardLinkData
	{
		public int Index;
		public string Title;
		
		public DashboardLinkData(int linkIndex, string linkTitle)
		{
			Index = linkIndex;
			Title = linkTitle;
		}
	}
}
