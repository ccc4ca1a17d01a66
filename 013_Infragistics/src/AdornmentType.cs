using System;

namespace Infragistics
{
	/// <summary>
	/// Determines what adornments to create around chart data points.
	/// </summary>
	[Flags]
	public enum AdornmentType
	{
		/// <summary>
		/// Do not show adornments.
		/// </summary>
		None = 0,

		/// <summary>
		/// Show tooltips when approaching data points.
		/// </summary>
		Tooltip = 1,

		/// <summary>
		/// Show crosshairs when approaching data points.
		/// </summary>
		Crosshairs = 2,

		/// <summary>
		/// Show highlights around data points.
		/// </summary>
		Highlight = 4
	}
}
