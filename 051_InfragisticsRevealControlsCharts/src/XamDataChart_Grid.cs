namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Grid members for <see cref="XamDataChart"/>.
	/// </summary>
	public partial class XamDataChart
	{
	}
}
