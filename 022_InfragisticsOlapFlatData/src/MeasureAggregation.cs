namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the function to be used when aggregating the values of a measure.
	/// </summary>
	public enum MeasureAggregation
	{
		/// <summary>
		/// Values of the measure will not be aggregated. Normally this means that the value of the first aggregatable fact will be used.
		/// </summary>
		None,

		/// <summary>
		/// Values of the measure will be summed together
		/// </summary>
		Sum,

		/// <summary>
		/// The average of the values of the measure will be calculated.
		/// </summary>
		Average,

		/// <summary>
		/// The minimum value of the measure will be returned.
		/// </summary>
		Min,

		/// <summary>
		/// The maximum value of th measure will be returned.
		/// </summary>
		Max,

		/// <summary>
		/// The count of the values will be returned.
		/// </summary>
		Count
	}
}
