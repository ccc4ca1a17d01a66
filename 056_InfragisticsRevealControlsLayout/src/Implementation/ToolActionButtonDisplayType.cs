using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Represents the button display type.
	/// </summary>
	[Widget]
	[DontObfuscate]
	[DontHide]
	public enum ToolActionButtonDisplayType
	{
		/// <summary>
		/// Specifies that the button have a border and the background color is filled based on its container. 
		/// </summary>
		Raised = 0,

		/// <summary>
		/// Specifies that the button won't have a border and the background color is transparent.
		/// </summary>
		Flat = 1,

		/// <summary>
		/// Specifies that the button have a border and the background color is transparent.
		/// </summary>
		Outlined = 2
	}
}
