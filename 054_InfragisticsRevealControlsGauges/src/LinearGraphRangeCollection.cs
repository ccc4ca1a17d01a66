/*
 * Typed collection of XamLinearGraphRange items built on FreezableCollection; its constructor only
 * calls the base constructor.
 */
using System.Windows;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Gauges
{
	[JAVAWidget]
	[SwiftWidget]
	[TSWidget]
	[DartWidget]
	public class LinearGraphRangeCollection : FreezableCollection<XamLinearGraphRange>
	{
		public LinearGraphRangeCollection() : base()
		{
		}
	}

}
