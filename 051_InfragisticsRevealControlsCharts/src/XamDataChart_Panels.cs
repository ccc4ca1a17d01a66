using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
	public partial class XamDataChart
	{
	}
}
