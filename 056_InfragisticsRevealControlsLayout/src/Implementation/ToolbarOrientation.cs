using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Specifies the toolbar orientation.
	/// </summary>
	[Widget]
	internal enum ToolbarOrientation
	{
		/// <summary>
		/// Specifies that the items should be arranged vertically.
		/// </summary>
		Vertical = 0,
		/// <summary>
		/// Specifies that the items should be arranged horizontally.
		/// </summary>
		Horizontal = 1
	}
}
