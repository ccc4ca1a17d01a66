/*
 * Holds one node of the filter editor's selection tree: a parent link, a list of children, and
 * flags for full selection, partial selection, loading and last level. Subclasses supply the item
 * name, value and path. The base counts selected children, finds a node's depth, and merges state
 * from an earlier child list into freshly loaded children by value.
 */
using Infragistics.Collections;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class HierarchyDataModel //data model for hierarchical filter editor grid
	{
		public string levelName;
		public HierarchyDataModel parent;
		public CPList children;
		public bool hasSelectedItems;
		public bool isSelected;
		public bool isLoaded;
		public bool isLastHierarchyLevel;

		protected HierarchyDataModel() //since the base class is useless without derived classes
		{
			children = new CPList();
			hasSelectedItems = false;
			isSelected = false;
		}

		/// <summary>
		/// Counts the non-root ancestors above the parent, so a node whose parent is the root is at
		/// level 0 and one whose grandparent is the root is at level 1.
		/// </summary>
		public int GetHierarchyLevel()
		{
			int level = 0;
			HierarchyDataModel node = parent;
			while(!node.IsRootNode())
			{
				level++;
				node = node.parent;
			}

			return level;
		}

		public CPList GetSelectedItems()
		{
			CPList selectedItems = new CPList();
			int len = children.Count;
			for(int i = 0; i < len; i++)
			{
				HierarchyDataModel node = (HierarchyDataModel)children[i];
				if(node.isSelected)
				{
					selectedItems.Add(node);
				}
			}

			return selectedItems;
		}

		/// <summary>
		/// For each previous child with a matching value among the new children, the new child
		/// takes over its flags and its whole subtree, and unmatched old children are dropped. A
		/// null list just marks the node loaded.
		/// </summary>
		public void CompleteLoad(CPList prevChildren)
		{
			int len = prevChildren == null ? 0 : prevChildren.Count;
			for(int i = 0; i < len; i++)
			{
				HierarchyDataModel prevNode = (HierarchyDataModel)prevChildren[i];
				HierarchyDataModel child = GetChild(prevNode);
				if(child != null)
				{
					child.isSelected = prevNode.isSelected;
					child.hasSelectedItems = prevNode.hasSelectedItems;
					child.children = prevNode.children;
				}
			}

			isLoaded = true;
		}

		private HierarchyDataModel GetChild(HierarchyDataModel node)
		{
			object nodeValue = node.GetItemValue();
			int len = children.Count;
			for(int i = 0; i < len; i++)
			{
				HierarchyDataModel model = (HierarchyDataModel)children[i];
				if(ObjectsAreEqual(model.GetItemValue(), nodeValue))
				{
					return model;
				}
			}

			return null;
		}

		/// <summary>
		/// Two nulls are equal and a single null never is; otherwise the first value's Equals
		/// decides.
		/// </summary>
		public static bool ObjectsAreEqual(object a, object b)
		{
			if(a == null)
			{
				if(b == null)
				{
					return true;
				}

				return false;
			}

			if(b == null)
			{
				return false;
			}

			return a.Equals(b);
		}

		public virtual string GetItemName()
		{
			return "";
		}

		public virtual object GetItemValue()
		{
			return null;
		}

		public int GetNumberOfSelectedItems()
		{
			int counter = 0;
			int len = children.Count;
			for(int i = 0; i < len; i++)
			{
				if(((HierarchyDataModel)children[i]).isSelected)
				{
					counter++;
				}
			}

			return counter;
		}

		public int GetNumberOfPartiallySelectedItems()
		{
			int counter = 0;
			int len = children.Count;
			for(int i = 0; i < len; i++)
			{
				if(((HierarchyDataModel)children[i]).hasSelectedItems)
				{
					counter++;
				}
			}

			return counter;
		}

		public virtual bool IsRootNode()
		{
			return parent == null;
		}

		public virtual string GetHierarchyPath()
		{
			return "";
		}
	}
}
