using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="NativeUIToolPanel.ToolCommand">ToolCommand</see> event of a <see cref="NativeUIToolPanel">NativeUIToolPanel</see>.
	/// </summary>
	internal delegate void NativeUIToolCommandEventHandler(object sender, ToolCommandEventArgs args);
}
