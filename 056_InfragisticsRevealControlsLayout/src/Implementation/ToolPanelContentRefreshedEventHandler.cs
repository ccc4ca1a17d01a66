using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ToolPanel.ContentRefreshed">ContentRefreshed</see> event of a <see cref="ToolPanel">ToolPanel</see>.
	/// </summary>
	[Widget]
	internal delegate void ToolPanelContentRefreshedEventHandler(object sender, ToolPanelContentRefreshedEventArgs args);
}
