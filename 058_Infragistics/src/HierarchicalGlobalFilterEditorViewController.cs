/*
 * Global-filter variant of the hierarchical editor that loads a node's children on demand through
 * the filters utility and pushes a new controller for each level. LoadNewGridData clones the
 * snapshot and points it one level deeper, then either reuses loaded children or fetches them.
 * FilterDataReady builds the child models, merges earlier selection state, and pushes the next
 * controller. Account errors close the editor and hand the filter's data source to
 * addAccountBlock.
 */
using Infragistics.Collections;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class HierarchicalGlobalFilterEditorViewController : HierarchicalFilterEditorViewController
	{
		public DoubleObjectBlock addAccountBlock;

		public HierarchicalGlobalFilterEditorViewController(string contextId, HierarchicalFilterSnapshot snapshot, WidgetViewDelegate dbDelegate, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId, snapshot, dbDelegate, loadDataBlock, applyBlock)
		{
		}

		public override void LoadNewGridData(int filterValueIndex)
		{
			// Working on a clone leaves this controller's snapshot at its own level while the
			// pushed controller gets the deeper one.
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot.Clone();
			if(snapshot.hierarchyLevel == 0)
			{
				// From the top level, registers a callback that refreshes the grid of the new top
				// controller whenever it is a global hierarchical editor.
				NavigationController.RegisterTopViewControllerChangedNotification(new ExecutionBlock(delegate ()
				{
					if(NavigationController.TopViewController is HierarchicalGlobalFilterEditorViewController)
					{
						((HierarchicalGlobalFilterEditorViewController)NavigationController.TopViewController).UpdateFilterGrid();
					}
				}));
			}

			GlobalFilterHierarchyDataModel node = (GlobalFilterHierarchyDataModel)snapshot.GetHierarchyDataValue(filterValueIndex);
			snapshot.hierarchyNode = node;
			snapshot.hierarchyLevel++;
			// An already loaded node skips the request, and FilterDataReady then never reads the
			// null result.
			if(node.isLoaded)
			{
				FilterDataReady(null, snapshot);
				return;
			}

			// The progress indicator is hidden in the success callback; the error callback goes to
			// FilterDataError.
			ProgressHelper.ShowProgress(View);
			FiltersUtility.Utility(ContextId).GetGlobalFilterData(snapshot.dashboard, null, ((GlobalHierarchicalFilterSnapshot)snapshot).filter, null, node.filterValue, false,
																  new ObjectBlock(delegate (object result)
				  {
					  ProgressHelper.HideProgress(View, true);
					  FilterDataReady(result, snapshot);
				  }),
																  new DataLayerErrorBlock(delegate (ReportPlusError error)
				  {
					  FilterDataError(error);
				  }));
		}

		protected override void FilterDataReady(object res, FilterInfoSnapshot snapshotBase)
		{
			GlobalFilterValuesResult filterGridUpdateResult = (GlobalFilterValuesResult)res;
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)snapshotBase;

			// The new children are parented to the current node. CompleteLoad then copies
			// selection flags and subtrees from previous children with matching labels and marks
			// the node loaded.
			HierarchyDataModel node = snapshot.hierarchyNode;
			snapshot.isLoaded = true;
			if(!node.isLoaded)
			{
				node.isLastHierarchyLevel = filterGridUpdateResult.IsHierarchyLastLevel;
				CPList prevChildren = node.children;
				node.children = new CPList();
				for(int i = 0; i < filterGridUpdateResult.Values.Count; i++)
				{
					GlobalFilterHierarchyDataModel newNode = new GlobalFilterHierarchyDataModel((HierarchicalGlobalFilterValue)filterGridUpdateResult.Values[i]);
					newNode.parent = snapshot.hierarchyNode;
					node.children.Add(newNode);
				}

				node.CompleteLoad(prevChildren);
			}

			// The pushed controller receives no load block and shares this controller's apply
			// block.
			HierarchicalGlobalFilterEditorViewController viewController = new HierarchicalGlobalFilterEditorViewController(ContextId, snapshot, _dbDelegate, null, ApplyFiltersBlock);
			NavigationController.PushViewController(viewController);
		}

		protected override void AddAccount(ReportPlusError error)
		{
			// The data source is looked up before Close, and the callback runs only when both it
			// and addAccountBlock are set.
			BaseDataSource dataSource = GetDataSource();
			Close();

			if(dataSource != null && addAccountBlock != null)
			{
				addAccountBlock(dataSource, error);
			}
		}

		/// <summary>
		/// Only tabular and XMLA global filters yield a data source. The id comes from the item's
		/// ResourceItem when present, otherwise from the item itself.
		/// </summary>
		private BaseDataSource GetDataSource()
		{
			GlobalFilter filter = (GlobalFilter)Snapshot.GetFilter();
			BaseDataSourceItem resourceItem = null;
			if(filter is TabularGlobalFilter)
			{
				resourceItem = ((TabularGlobalFilter)filter).DataSpec.DataSourceItem;
			}
			else if(filter is XmlaGlobalFilter)
			{
				resourceItem = ((XmlaGlobalFilter)filter).DataSourceItem;
			}
			else
			{
				return null;
			}

			string dataSourceId = resourceItem.ResourceItem != null ? resourceItem.ResourceItem.DataSourceId : resourceItem.DataSourceId;
			return DashboardDocumentUtils.GetDataSource(Snapshot.dashboard.DataSources, dataSourceId);
		}
	}
}
