using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the context changed event of a <see cref="ToolPanel">ToolPanel</see>.
	/// </summary>
	[Widget]
	internal delegate void ToolPanelContextChangedEventHandler(object sender, ToolPanelContextChangedEventArgs args);
}
