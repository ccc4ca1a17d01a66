/*
 * Subclass of CPViewBase that adds nothing beyond its constructor.
 */
using System.Windows.Controls;

namespace Infragistics
{
	public class CPPassThroughPanel : CPViewBase
	{
		public CPPassThroughPanel(string contextId) : base(contextId)
		{
		}
	}

}
