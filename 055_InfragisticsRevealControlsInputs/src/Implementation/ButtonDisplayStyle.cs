using System;
using System.Runtime.CompilerServices;
using Infragistics.Controls;
using Infragistics.Reveal.Controls.Inputs.Implementation;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	/// <summary>
	/// Enum that represents the type of <see cref="Button" /> style.
	/// </summary>
	[XamWidget, UwpWidget, WpfWidget]
	internal enum ButtonDisplayStyle
	{
		/// <summary>
		/// <see cref="Implementation.ButtonDisplayStyle.Raised"/>
		/// </summary>
		Raised, 
		/// <summary>
		/// <see cref="Implementation.ButtonDisplayStyle.Flat"/>
		/// </summary>
		Flat, 
		/// <summary>
		/// <see cref="Implementation.ButtonDisplayStyle.Outlined"/>
		/// </summary>
		Outlined, 
		/// <summary>
		/// <see cref="Implementation.ButtonDisplayStyle.Fab"/>
		/// </summary>
		Fab, 
		/// <summary>
		/// <see cref="Implementation.ButtonDisplayStyle.Icon"/>
		/// </summary>
		Icon,
	}
}
