/*
 * Sort direction for a section: ascending, descending or unsorted.
 */
#region Usings
#endregion


namespace Infragistics
{
	public enum CPSectionSortType
	{
		Asc,
		Desc,
		None
	}

}
