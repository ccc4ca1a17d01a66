using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	/// <summary>
	/// Enum that represents <see cref="Checkbox" /> label position.
	/// </summary>
	[UwpWidget, XamWidget, WpfWidget, BlazorIgnore]
	internal enum CheckboxLabelPosition
	{
		/// <summary>
		/// <see cref="Implementation.CheckboxLabelPosition.After" />
		/// </summary>
		After,
		/// <summary>
		/// <see cref="Implementation.CheckboxLabelPosition.Before" />
		/// </summary>
		Before
	}
}
