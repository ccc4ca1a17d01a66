/*
 * Wraps one hierarchical global filter value as a node of the filter editor tree. The level name
 * comes from the value, and the value's label serves both as the display name and as the value
 * that matches nodes across reloads.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using System;

namespace Infragistics
{
	public class GlobalFilterHierarchyDataModel : HierarchyDataModel
	{
		//ITEM PROPERTIES
		public HierarchicalGlobalFilterValue filterValue;

		public GlobalFilterHierarchyDataModel(HierarchicalGlobalFilterValue globalFilterValue)
		{
			filterValue = globalFilterValue;
			levelName = filterValue == null ? null : filterValue.LevelName;
		}

		public GlobalFilterHierarchyDataModel(HierarchicalGlobalFilterValue globalFilterValue, GlobalFilterHierarchyDataModel parentObject)
		{
			filterValue = globalFilterValue;
			levelName = filterValue == null ? null : filterValue.LevelName;
			parent = parentObject;
		}

		/// <summary>
		/// Builds a subtitle from at most the first two path labels, prefixed with "... &gt; " when
		/// the path is longer. For labels A, B, C it returns "... &gt; A &gt; B"; for A alone it
		/// returns "A"; for a null or empty path it returns an empty string.
		/// </summary>
		public override string GetHierarchyPath()
		{
			string path = "";
			if(filterValue.Path != null && filterValue.Path.Count > 0)
			{
				if(filterValue.Path.Count > 2)
				{
					path = "... > ";
				}

				for(int i = System.Math.Min(2, filterValue.Path.Count), j = 0; j < i; j++)
				{
					var pathPart = filterValue.Path[j];

					path += pathPart.Label;
					if(j != i - 1)
					{
						path += " > ";
					}
				}
			}

			return path;
		}

		//ITEM PROPERTIES
		public override string GetItemName()
		{
			return filterValue.Label;
		}

		public override object GetItemValue()
		{
			return filterValue.Label;
		}
	}
}
