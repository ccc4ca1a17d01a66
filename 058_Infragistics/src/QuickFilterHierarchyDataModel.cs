/*
 * Wraps one hierarchical quick filter value as a tree node. It shows the value's name, matches
 * nodes across reloads by the value itself, and takes the level name from the value when one is
 * present.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class QuickFilterHierarchyDataModel : HierarchyDataModel
	{
		public HierarchicalFilterValue filterValue;

		public QuickFilterHierarchyDataModel(HierarchicalFilterValue quickFilterValue)
		{
			filterValue = quickFilterValue;
			levelName = filterValue == null ? null : filterValue.LevelName;
		}

		public QuickFilterHierarchyDataModel(HierarchicalFilterValue quickFilterValue, QuickFilterHierarchyDataModel parentObject)
		{
			filterValue = quickFilterValue;
			levelName = filterValue == null ? null : filterValue.LevelName;
			parent = parentObject;
		}

		public override string GetItemName()
		{
			return filterValue.Name;
		}

		public override object GetItemValue()
		{
			return filterValue.Value;
		}
	}
}
