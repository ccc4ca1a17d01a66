using Infragistics.Controls;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	/// <summary>
	/// Determines the type of the shift.
	/// </summary>
	[Widget, DontHide, BlazorIgnore]
	internal enum InputShiftType
	{ 
		/// <summary>
		/// <see cref="Implementation.InputShiftType.Line" />
		/// </summary>
		Line,
		/// <summary>
		/// <see cref="Implementation.InputShiftType.Box" />
		/// </summary>
		Box,
		/// <summary>
		/// <see cref="Implementation.InputShiftType.Border" />
		/// </summary>
		Border
	}

	/// <summary>
	/// Determines the type of the shift for the <see cref="Label" />.
	/// </summary>
	[Widget, BlazorIgnore, DontHide]
	internal enum LabelShiftType
	{
		/// <summary>
		/// <see cref="Implementation.LabelShiftType.Line" />
		/// </summary>
		Line,
		/// <summary>
		/// <see cref="Implementation.LabelShiftType.Box" />
		/// </summary>
		Box,
		/// <summary>
		/// <see cref="Implementation.LabelShiftType.Border" />
		/// </summary>
		Border
	}
	/// <summary>
	/// Determines the type of the shift for the <see cref="Prefix" />.
	/// </summary>
	[Widget, DontHide, BlazorIgnore]
	internal enum PrefixShiftType
	{
		/// <summary>
		/// <see cref="Implementation.PrefixShiftType.Line" />
		/// </summary>
		Line,
		/// <summary>
		/// <see cref="Implementation.PrefixShiftType.Box" />
		/// </summary>
		Box,
		/// <summary>
		/// <see cref="Implementation.PrefixShiftType.Border" />
		/// </summary>
		Border
	}
	/// <summary>
	/// Determines the type of the shift for the <see cref="Suffix" />.
	/// </summary>
	[Widget, DontHide, BlazorIgnore]
	internal enum SuffixShiftType
	{
		/// <summary>
		/// <see cref="Implementation.SuffixShiftType.Line" />
		/// </summary>
		Line,
		/// <summary>
		/// <see cref="Implementation.SuffixShiftType.Box" />
		/// </summary>
		Box,
		/// <summary>
		/// <see cref="Implementation.SuffixShiftType.Border" />
		/// </summary>
		Border
	}

	/// <summary>
	/// Determines the type of the display.
	/// </summary>
	[Widget, DontHide]
	internal enum InputGroupDisplayType
	{
		/// <summary>
		/// <see cref="Implementation.InputGroupDisplayType.Line" />
		/// </summary>
		Line,
		/// <summary>
		/// <see cref="Implementation.InputGroupDisplayType.Box" />
		/// </summary>
		Box,
		/// <summary>
		/// <see cref="Implementation.InputGroupDisplayType.Border" />
		/// </summary>
		Border,
		/// <summary>
		/// <see cref="Implementation.InputGroupDisplayType.Search" />
		/// </summary>
		Search
	}
}
