namespace Infragistics
{
	/// <summary>
	/// Determines the distinction between a value and a percent <see cref="CategoryChart.OthersPieSliceThreshold"/> mode.
	/// </summary>	
	/// <remarks>
	/// In charts other than the <see cref="PieChart"/>, <see cref="CategoryChart.OthersPieSliceThreshold"/> properties have no effect on rendering and the <see cref="OthersThresholdType"/> is always treated as a value.
	/// </remarks>
	/// <seealso cref="CategorySeries.OthersCategoryThreshold"/>
	/// <seealso cref="CategorySeries.OthersCategoryThresholdType"/>
	/// <seealso cref="CategoryChart.OthersPieSliceThreshold"/>
	public enum OthersThresholdType
	{
		/// <summary>
		/// The <see cref="CategoryChart.OthersPieSliceThreshold"/> is considered an actual numeric value.
		/// </summary>
		Value,
		/// <summary>
		/// The <see cref="CategoryChart.OthersPieSliceThreshold"/> is considered a percentage value.
		/// </summary>
		Percent
	}
}
