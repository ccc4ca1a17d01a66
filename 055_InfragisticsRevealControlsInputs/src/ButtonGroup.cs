using System;
using Infragistics.Reveal.Controls.Inputs.Implementation;

using System.Windows;
using Infragistics.Controls;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// Enum that represents the type of <see cref="ButtonGroup" /> style.
	/// </summary>
	public enum ButtonGroupDisplayStyle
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
	public enum ButtonGroupOrientation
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
}
