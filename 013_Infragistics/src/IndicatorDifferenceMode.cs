namespace Infragistics
{
	/// <summary>
	/// Determines the appearance of an <see cref="EnergyGauge"/> indicator representing the difference between a primary value and a secondary target value.
	/// </summary>
	public enum IndicatorDifferenceMode 
	{
		/// <summary>
		/// The indicator represents the difference between target value and primary value in percentage.
		/// </summary>
		Percentage,

		/// <summary>
		/// The indicator represents the difference between target value and primary value in their actual values.
		/// </summary>
		Value,

		/// <summary>
		/// The indicator represents the difference between target value and primary value in their actual values and percentage.
		/// </summary>
		ValueAndPercentage
	}
}
