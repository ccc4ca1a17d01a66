namespace Infragistics
{
	/// <summary>
	/// Determines the interpretation and decoration of chart object bodies along the x and y axes.
	/// </summary>
	/// <remarks>
	/// This value is only relevant to <see cref="CategoryChart"/>, <see cref="FinancialChart"/>, and <see cref="RangeCategoryChart"/> objects.
	/// </remarks>
	public enum ChartAxisMode 
	{
		/// <summary>
		/// The y axis is numerically-scaled, the x axis is categorically scaled.
		/// </summary>
		NumericYCategoryX,
		/// <summary>
		/// The y axis is categorically scaled, the x axis is numerically-scaled.
		/// </summary>
		CategoryYNumericX,
		/// <summary>
		/// The y axis is numerically-scaled, the x axis is numerically-scaled.
		/// </summary>
		NumericYNumericX,
		/// <summary>
		/// The radius axis is numerically-scaled, the value axis is numerically-scaled.
		/// </summary>
		NumericRadiusNumericValue,
		/// <summary>
		/// The radius axis is numerically-scaled, the value axis is categorically-scaled.
		/// </summary>
		NumericRadiusCategoryValue,
		/// <summary>
		/// The radius axis is categorically-scaled, the value axis is numerically-scaled.
		/// </summary>
		CategoryRadiusNumericValue,
	}
}
