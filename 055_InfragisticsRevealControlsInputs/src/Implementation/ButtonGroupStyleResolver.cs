using System;
using System.Runtime.CompilerServices;
using Infragistics.Controls;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Theming.Implementation;

using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	#region Enums
	/// <summary>
	/// Enum that represents the type of <see cref="ButtonGroup" /> style.
	/// </summary>
	[XamWidget, UwpWidget, WpfWidget, BlazorIgnore]
	internal enum ButtonGroupDisplayStyle
	{
		/// <summary>
		/// <see cref="Implementation.ButtonGroupDisplayStyle.Flat"/>
		/// </summary>
		Flat,
		/// <summary>
		/// <see cref="Implementation.ButtonGroupDisplayStyle.Outlined"/>
		/// </summary>
		Outlined,
	}

	/// <summary>
	/// Enum that represents the orientation of <see cref="ButtonGroup" />.
	/// </summary>
	[Widget, DontHide, XamWidget, UwpWidget, BlazorIgnore]
	internal enum ButtonGroupOrientation
	{
		/// <summary>
		/// <see cref="Implementation.ButtonGroupOrientation.Horizontal" />
		/// </summary>
		Horizontal,
		/// <summary>
		/// <see cref="Implementation.ButtonGroupOrientation.Vertical" />
		/// </summary>
		Vertical
	}
	#endregion
}
