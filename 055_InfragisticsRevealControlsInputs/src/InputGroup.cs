using Infragistics.Controls;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs
{
	/// <summary>
	/// Determines the type of the shift.
	/// </summary>
	public enum InputShiftType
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
	public enum LabelShiftType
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
	public enum PrefixShiftType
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
	public enum SuffixShiftType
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
	public enum InputGroupDisplayType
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
