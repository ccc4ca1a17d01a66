using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the method that will handle the <see cref="ToolAction.Performed">Performed</see> event of a <see cref="ToolAction">ToolAction</see>.
	/// </summary>
	[Widget]
	internal delegate void ToolActionPerformedEventHandler(object sender, ToolActionPerformedEventArgs args);
}
