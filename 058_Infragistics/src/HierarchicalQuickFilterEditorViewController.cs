/*
 * Quick-filter variant of the hierarchical editor. Drilling into a row clones the snapshot one
 * level deeper and, unless the node is already loaded, fetches its children through the filters
 * utility for the snapshot's widget and filter reference. It then pushes a new controller showing
 * them. Unlike the global variant, it passes no widget delegate and registers no top-controller
 * refresh.
 */
using Infragistics.Collections;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class HierarchicalQuickFilterEditorViewController : HierarchicalFilterEditorViewController
	{
		public HierarchicalQuickFilterEditorViewController(string contextId, HierarchicalFilterSnapshot snapshot, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId, snapshot, null, loadDataBlock, applyBlock)
		{
		}

		public override void LoadNewGridData(int filterValueIndex)
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot.Clone();
			QuickFilterHierarchyDataModel node = (QuickFilterHierarchyDataModel)snapshot.GetHierarchyDataValue(filterValueIndex);
			snapshot.hierarchyNode = node;
			snapshot.hierarchyLevel++;
			// Loaded nodes skip the request, and FilterDataReady then does not read the null
			// result.
			if(node.isLoaded)
			{
				FilterDataReady(null, snapshot);
				return;
			}

			ProgressHelper.ShowProgress(View);
			FiltersUtility.Utility(ContextId).GetQuickFilterData(snapshot.dashboard, snapshot.widget, ((QuickHierarchicalFilterSnapshot)snapshot).filterRef, null, node.filterValue,
                                                                 null, new ObjectBlock(delegate (object result)
																 {
																	 ProgressHelper.HideProgress(View, true);
																	 FilterDataReady(result, snapshot);
																 }),
																 new DataLayerErrorBlock(delegate (ReportPlusError error)
																 {
																	 FilterDataError(error);
																 }));
		}

		/// <summary>
		/// Children become QuickFilterHierarchyDataModel nodes under the current node, and
		/// CompleteLoad keeps the selection and subtrees of earlier children whose values match, so
		/// reloading a level keeps its checks.
		/// </summary>
		protected override void FilterDataReady(object res, FilterInfoSnapshot snapshotBase)
		{
			ValuesResult filterGridUpdateResult = (ValuesResult)res;
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)snapshotBase;
			HierarchyDataModel node = snapshot.hierarchyNode;
			snapshot.isLoaded = true;
			if(!node.isLoaded)
			{
				node.isLastHierarchyLevel = filterGridUpdateResult.IsHierarchyLastLevel;
				CPList prevChildren = node.children;
				node.children = new CPList();
				for(int i = 0; i < filterGridUpdateResult.Values.Count; i++)
				{
					QuickFilterHierarchyDataModel newNode = new QuickFilterHierarchyDataModel((HierarchicalFilterValue)filterGridUpdateResult.Values[i]);
					newNode.parent = snapshot.hierarchyNode;
					node.children.Add(newNode);
				}

				node.CompleteLoad(prevChildren);
			}

			// The new controller has no load block and reuses this controller's apply block.
			HierarchicalQuickFilterEditorViewController viewController = new HierarchicalQuickFilterEditorViewController(ContextId, snapshot, null, ApplyFiltersBlock);
			NavigationController.PushViewController(viewController);
		}
	}
}
