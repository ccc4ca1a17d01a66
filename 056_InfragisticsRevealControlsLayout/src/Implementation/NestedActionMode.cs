using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Specifies how nested actions are presented.
	/// </summary>
	[DontHide]
	[XamWidget]
	[SwiftWidget]
	[DartWidget]
	[UwpWidget]
	[WFWidget]
	[HybridJavaWidget]
	public enum NestedActionMode
	{
		/// <summary>
		/// Specifies that nested actions replace the current ones.
		/// </summary>
		Replace = 0
	}
}
