/*
 * Drives the hierarchical filter editor grid, where each controller on the navigation stack shows
 * the children of one node of a shared HierarchyDataModel tree. That node and the current level
 * are held in a HierarchicalFilterSnapshot. A checkbox change updates the flags of the node or its
 * siblings, then walks up the parents to recompute full and partial selection before the grid and
 * selection info are refreshed. CreateData recalculates the root and the apply button, then turns
 * the current node's children into cell infos. Drilling down is done by LoadNewGridData in
 * subclasses, while NavigateBack and the breadcrumb popup pop the stack and reset level and node
 * together.
 */
using Infragistics.Collections;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.WPF.Controls.CPUIKit;

namespace Infragistics
{
	public class HierarchicalFilterEditorViewController : FilterEditorViewController
	{
		public HierarchicalFilterEditorViewController(string contextId, HierarchicalFilterSnapshot snapshot, WidgetViewDelegate dbDelegate, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId, snapshot, dbDelegate, loadDataBlock, applyBlock)
		{
		}

		public override void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
		{
			// info is only read in the single-item branch, where its displayedItem is the node
			// whose box changed; a change counts as a check only for the All state.
			FilterEditorCellInfo info = (FilterEditorCellInfo)cell.Data;
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			bool result = (isSelected == CPCheckedState.All);

			if(cell.Identifier == All_VALUES_CELL_ID)
			{
				// At the top level the all-values box also rebuilds selectedFilterValues: it is
				// cleared and, on check, filled with a copy of every child, and the current node
				// mirrors the result. Deeper levels only update the children's flags below.
				if(snapshot.hierarchyLevel == 0)
				{
					snapshot.selectedFilterValues.Clear();
					snapshot.allItemsSelected = result;
					if(result)
					{
						snapshot.selectedFilterValues = ArrayUtility.CopyCPList(snapshot.hierarchyNode.children);
					}

					snapshot.hierarchyNode.isSelected = result;
					snapshot.hierarchyNode.hasSelectedItems = result;
				}

				int len = snapshot.hierarchyNode.children.Count;
				for(int i = 0; i < len; i++)
				{
					HierarchyDataModel node = (HierarchyDataModel)snapshot.hierarchyNode.children[i];
					node.isSelected = result;
					node.hasSelectedItems = result;
				}
			}
			else
			{
				// In single-selection mode the first changed node becomes the remembered
				// selection, so the switch below only fires once a different node is checked.
				HierarchyDataModel changedNode = (HierarchyDataModel)info.displayedItem;
				if(Snapshot.previouslySelectedItem == null)
				{
					Snapshot.previouslySelectedItem = changedNode;
				}

				// Checking a different node in single-selection mode clears the stored values and
				// unchecks the previous node and each of its non-root ancestors, so the new node
				// becomes the only selection.
				if(!Snapshot.allowMultipleSelection && result && Snapshot.previouslySelectedItem != changedNode)
				{
					snapshot.selectedFilterValues.Clear();
					HierarchyDataModel node = (HierarchyDataModel)Snapshot.previouslySelectedItem;
					while(!node.IsRootNode())
					{
						node.isSelected = node.hasSelectedItems = false;
						node = node.parent;
					}

					Snapshot.previouslySelectedItem = changedNode;
				}

				// In single-selection mode, unchecking while the current node has more than two
				// selected or partially selected children resets the children of the current node
				// and of each non-root ancestor level. It also forces result to true, so the
				// clicked node ends up as the only checked one. For example, 2 selected plus 1
				// partial gives 3 and triggers the reset.
				if(!Snapshot.allowMultipleSelection && !result && snapshot.hierarchyNode.GetNumberOfSelectedItems() + snapshot.hierarchyNode.GetNumberOfPartiallySelectedItems() > 2)
				{
					snapshot.selectedFilterValues.Clear();
					Snapshot.previouslySelectedItem = changedNode;
					result = true;
					HierarchyDataModel node = snapshot.hierarchyNode;
					while(!node.IsRootNode())
					{
						int len = node.children.Count;
						for(int i = 0; i < len; i++)
						{
							HierarchyDataModel curNode = (HierarchyDataModel)node.children[i];
							curNode.isSelected = false;
							curNode.hasSelectedItems = false;
						}

						node = node.parent;
					}
				}

				// Only an unchecked node is removed from the stored values here; a checked node is
				// not added at this point.
				if(!result)
				{
					Snapshot.RemoveSelectedFilterValue(changedNode);
				}

				changedNode.isSelected = result;
				changedNode.hasSelectedItems = result;

				// For example, 4 of 4 children selected sets the all-values box to All, while 3 of
				// 4 sets it to Partial.
				if(snapshot.hierarchyNode.GetNumberOfSelectedItems() == snapshot.hierarchyNode.children.Count)
				{
					//if all items are selected, then the all values cell check state must be ALL for consistency
					SetAllCellCheckedStatus(CPCheckedState.All);

					// A full selection counts as all items only at level 0; at deeper levels
					// allItemsSelected stays false.
					snapshot.allItemsSelected = (snapshot.hierarchyLevel == 0);
				}
				else
				{
					//not all items are selected, then the all values cell check state must be PARTIAL for consistency
					SetAllCellCheckedStatus(CPCheckedState.Partial);
					snapshot.allItemsSelected = false;
				}
			}

			// Walks from the current node up to, but not including, the root. Each node is marked
			// selected when all of its children are, and partially selected when any child has
			// selected items; the root itself is recalculated in CreateData.
			HierarchyDataModel dataModel = snapshot.hierarchyNode;
			while(!dataModel.IsRootNode())
			{
				int numOfVisibleSelectedItems = dataModel.GetNumberOfSelectedItems();
				int numOfVisiblePartiallySelectedItems = dataModel.GetNumberOfPartiallySelectedItems();

				dataModel.isSelected = numOfVisibleSelectedItems == dataModel.children.Count;
				dataModel.hasSelectedItems = numOfVisiblePartiallySelectedItems > 0;

				dataModel = dataModel.parent;
			}

			UpdateFilterGrid();
			UpdateSelectionInfoView();
		}

		public override CPList CreateData()
		{
			CPList data = new CPList();
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if(snapshot.selectedFilterValues == null && snapshot.values == null)
			{
				//if both the selected and loaded values are null, then there's no point in trying to create valid data (no data can be created)
				return data;
			}

			// Root flags are refreshed before the apply button state because that check reads the
			// root's hasSelectedItems.
			UpdateRootNodeProperties();
			UpdateApplyButtonState();

			CPList hierarchyListToDisplay = snapshot.hierarchyNode.children;
			CPList selectedItems = snapshot.hierarchyNode.GetSelectedItems();

			// With showSelectedItemsOnly only the selected children are listed, so for 2 of 5
			// selected the loop builds 2 cells.
			int itemsCount = snapshot.showSelectedItemsOnly ? selectedItems.Count : hierarchyListToDisplay.Count;
			for(int i = 0; i < itemsCount; i++)
			{
				FilterEditorCellInfo dataInfo = new FilterEditorCellInfo();
				dataInfo.displayedItem = hierarchyListToDisplay[i];
				dataInfo.hasHierarchy = true;
				dataInfo.isLastHierarchyLevel = snapshot.hierarchyNode.isLastHierarchyLevel;

				// Selected-only cells are always fully checked and keep the item's position in the
				// full child list as valueIndex, so drilling in still finds the right node. Other
				// cells take their text and state from the snapshot by index.
				if(Snapshot.showSelectedItemsOnly)
				{
					HierarchyDataModel hierarchicalItem = (HierarchyDataModel)selectedItems[i];
					dataInfo.displayedItem = hierarchicalItem;
					dataInfo.text = hierarchicalItem.GetItemName();
					dataInfo.checkedState = CPCheckedState.All;
					dataInfo.valueIndex = hierarchyListToDisplay.IndexOf(hierarchicalItem);
				}
				else
				{
					dataInfo.text = Snapshot.GetFilterValueStringAt(i);
					dataInfo.checkedState = Snapshot.GetCheckedStateAt(i);
					dataInfo.valueIndex = i;
				}

				dataInfo.allowMultipleSelection = Snapshot.allowMultipleSelection;

				// The subtitle is the node's path, which is empty for models that do not override
				// GetHierarchyPath.
				HierarchyDataModel dataModel = (HierarchyDataModel)dataInfo.displayedItem;
				dataInfo.subText = dataModel.GetHierarchyPath();

				data.Add(dataInfo);
			}

			return data;
		}

		/// <summary>
		/// Counts the current node's children, using singular wording only for exactly one, so 0 or
		/// 3 items use the plural key; without a node it returns an empty string.
		/// </summary>
		public override string GetHeaderCellValueCountString()
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if(snapshot.hierarchyNode == null)
			{
				return "";
			}

			int count = snapshot.hierarchyNode.children.Count;
			if(count == 1)
			{
				return "1 " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerItem);
			}

			return count + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerItems);
		}

		/// <summary>
		/// The checks are ordered: a fully selected node shows the all-selected text, then
		/// selected-only mode shows the show-all text, and otherwise the text gives the number of
		/// selected children.
		/// </summary>
		public override string GetHeaderCellSelectedItemsCountString()
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if (snapshot.hierarchyNode == null)
			{
				return "";
			}

			if (snapshot.hierarchyNode.isSelected)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerAllSelected);
			}

			if (this.Snapshot.showSelectedItemsOnly)
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerShowAll);
			}
			
			return snapshot.hierarchyNode.GetNumberOfSelectedItems() + " "+ NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerSelected);
		}

		/// <summary>
		/// A root with no children counts as selected, since 0 equals 0; hasSelectedItems comes
		/// only from children that themselves have selected items.
		/// </summary>
		private void UpdateRootNodeProperties()
		{
			HierarchyDataModel node = ((HierarchicalFilterSnapshot)Snapshot).GetRootNode();
			int selectedItems = node.GetNumberOfSelectedItems();
			int partiallySelectedItems = node.GetNumberOfPartiallySelectedItems();

			node.isSelected = selectedItems == node.children.Count;
			node.hasSelectedItems = partiallySelectedItems > 0;
		}

		/// <summary>
		/// Apply is disabled only when an empty selection is disallowed and the root reports no
		/// selected items.
		/// </summary>
		private void UpdateApplyButtonState()
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if(!snapshot.allowEmptySelection && !snapshot.GetRootNode().hasSelectedItems)
			{
				SetApplyButtonEnabledState(false);
			}
			else
			{
				SetApplyButtonEnabledState(true);
			}
		}

		/// <summary>
		/// A missing node, a missing or empty child list yields All; any unselected child yields
		/// Partial.
		/// </summary>
		public override CPCheckedState GetCheckedStateForAllValuesCell()
		{
			HierarchyDataModel dataContext = ((HierarchicalFilterSnapshot)Snapshot).hierarchyNode;
			if(dataContext == null || dataContext.children == null)
			{
				return CPCheckedState.All;
			}

			int len = dataContext.children.Count;
			for(int i = 0; i < len; i++)
			{
				HierarchyDataModel model = (HierarchyDataModel)dataContext.children[i];
				if(!model.isSelected)
				{
					return CPCheckedState.Partial;
				}
			}

			return CPCheckedState.All;
		}

		/// <summary>
		/// Does nothing at level 0; otherwise level and node move up one step together with popping
		/// this controller, keeping them in step with the navigation stack.
		/// </summary>
		public override void NavigateBack()
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if(snapshot.hierarchyLevel != 0)
			{
				snapshot.hierarchyLevel--;
				snapshot.hierarchyNode = snapshot.hierarchyNode.parent;
				NavigationController.PopViewController();
			}
		}

		/// <summary>
		/// A visible right arrow means the row has a deeper level, so the click drills into it by
		/// the cell's valueIndex instead of toggling the checkbox.
		/// </summary>
		public override void CellClicked(CPGridViewCellBase cell)
		{
			FilterEditorGridCell fegCell = (FilterEditorGridCell)cell;
			FilterEditorCellInfo info = (FilterEditorCellInfo)cell.Data;
			if(fegCell.IsRightArrowButtonVisible())
			{
				LoadNewGridData(info.valueIndex);
			}
			else if(cell is CPGridViewItemCheckBoxCell)
			{
				((CPGridViewItemCheckBoxCell)cell).CheckBoxClicked();
			}
		}

		/// <summary>
		/// Lists the current node and each non-root ancestor, nearest first. Choosing one sets the
		/// snapshot to that node's level and parent and pops to the controller at that index. For
		/// example, at level 2, choosing the node whose parent is the root gives level 0, the root
		/// as current node, and ViewControllers[0].
		/// </summary>
		public override void ShowHierarchyPopup(CPViewBase relativeView)
		{
			HierarchicalFilterSnapshot snapshot = (HierarchicalFilterSnapshot)Snapshot;
			if(snapshot.hierarchyLevel > 0)
			{
				HierarchyDataModel dataModel = snapshot.hierarchyNode;
				CPList lstOfModels = new CPList();
				while(!dataModel.IsRootNode())
				{
					lstOfModels.Add(new CPPopupListItem(ContextId, EMIcons.Icons().GetChildIcon(), dataModel.levelName, dataModel,
														delegate (object o)
														{
															HierarchyDataModel curModel = (HierarchyDataModel)o;
															int level = curModel.GetHierarchyLevel();
															snapshot.hierarchyLevel = level;
															snapshot.hierarchyNode = curModel.parent;
															HierarchicalFilterEditorViewController switchController = (HierarchicalFilterEditorViewController)NavigationController.ViewControllers[level];
															switchController.UpdateFilterGrid();
															NavigationController.PopToViewController(switchController);
															return true;
														}));
					dataModel = dataModel.parent;
				}

				CPPopupManager.ShowList(relativeView, relativeView, lstOfModels, CPPopupPosition.BottomCenter);
			}
		}
	}
}
