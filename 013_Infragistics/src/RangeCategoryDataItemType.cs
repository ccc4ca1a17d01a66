namespace Infragistics
{
	/// <summary>
	/// Determines the features, aesthetics, and rendering behaviors of a data item.
	/// </summary>
	public enum RangeCategoryDataItemType
	{
		/// <summary>
		/// Data items are measured according to a minimum-to-maximum value scale.
		/// </summary>
		RangeColumn,

		/// <summary>
		/// Areas and lines are drawn between consecutive data items, with the area between being filled according to each data item's appearance.
		/// </summary>
		RangeArea
	}
}
