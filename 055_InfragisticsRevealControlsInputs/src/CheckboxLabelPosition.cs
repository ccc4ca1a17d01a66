using System;
using Infragistics.Reveal.Controls.Inputs.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// Enum that represents <see cref="Checkbox" /> label position.
	/// </summary>
	public enum CheckboxLabelPosition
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
