namespace Infragistics
{
	/// <summary>
	/// Determines the content of labels for <see cref="PieChart"/> segments.
	/// </summary>
	public enum SliceLabelType
	{
		/// <summary>
		/// Labels represent the percentage relative to the rest of the pie slices.
		/// </summary>
		Percentage,
		/// <summary>
		/// Labels represent the effective value of the pie slice.
		/// </summary>
		Value,
		/// <summary>
		/// Labels represent the effective value and percentage of the pie slice relative to the rest of the pie slices.
		/// </summary>
		ValueAndPercentage,
		/// <summary>
		/// Labels represent the label value and percentage of the pie slice relative to the rest of the pie slices.
		/// </summary>
		LabelAndPercentage
	}
}
