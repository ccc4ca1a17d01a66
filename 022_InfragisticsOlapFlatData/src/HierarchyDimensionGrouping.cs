namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Represents the grouping of the dimensions when performing automatic levels creation on hierarchies
	/// </summary>
	public enum HierarchyDimensionGrouping
	{
		/// <summary>
		/// The columns of relations having equal names will be grouped in all-in-one dimension. A relation having
		/// depth greater than one will generate an 'All' level and all columns at same depth will belong to the
		/// same level in the generated hierarchy
		/// </summary>
		AllInOne,

		/// <summary>
		/// The columns of relations having equal names will be grouped together but the columns in the different relation
		/// levels will be represented as different hierarchy levels
		/// </summary>
		Separate,

		/// <summary>
		/// Groups the columns by the table name and produces relation having depth only 1. If one of the columns already
		/// exists in a different table, the new relation being build will use the same key column to build it's own hierarchy.
		/// </summary>
		ByCategory
	}
}
