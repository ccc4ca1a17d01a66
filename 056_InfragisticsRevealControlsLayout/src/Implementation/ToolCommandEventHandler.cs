using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ToolPanel.ToolCommand">ToolCommand</see> and <see cref="Toolbar.ToolCommand">ToolCommand</see> events of a <see cref="ToolPanel">ToolPanel</see> and <see cref="Toolbar">Toolbar</see>.
	/// </summary>
	[Widget]
	internal delegate void ToolCommandEventHandler(object sender, ToolCommandEventArgs args);
}
