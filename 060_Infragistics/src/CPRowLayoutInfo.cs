/*
 * Keeps a row layout as two JSON-backed child lists, rows and items. The items in each row form a
 * singly linked chain through NextItemIdentifier that ends at the "last" sentinel, and a group
 * item can hold two child items stacked top and bottom. EnsureLayoutStructure lazily turns those
 * links into three things: an ordered id list per row, a table from each successor to its
 * predecessor, and a list of rows with no top-level item. It rebuilds them only after the layout
 * is marked dirty. The add, remove, move and grouping methods rewrite links through that table,
 * which still shows the links from before the current call, and end with MarkDirty so the next
 * read rebuilds. MarkDirty also raises the mapping and animation flags, which MarkMapped clears.
 */
namespace Infragistics
{
    #region CPRowLayoutInfo
    public class CPRowLayoutInfo : ActivityTrackingBackingStore
    {
        #region Constructor
        public CPRowLayoutInfo(string contextId)
            : this(contextId, null)
        {
        }
        public CPRowLayoutInfo(string contextId, CPJSONObject json)
            : base(contextId, json)
        {
        }
        /// <summary>
        /// The base store uses this to wrap JSON in this type; the new instance shares the context
        /// id but is not given this instance's CreateItemBlock.
        /// </summary>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObject(Infragistics.CPJSONObject json)
        {
            return new CPRowLayoutInfo(this.ContextId, json);
        }
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(string identifier)
        {
            return new CPRowLayoutInfo(this.ContextId)
            {
                Identifier = identifier
            };
        }
        /// <summary>
        /// Adds the items and rows keys to the base collection keys, so their JSON arrays are
        /// handled as child collections of this store.
        /// </summary>
        protected override CPList RegisterCollectionProperties()
        {
            var propList = base.RegisterCollectionProperties();
            propList.Add(ItemsKey);
            propList.Add(RowsKey);
            return propList;
        }
        #endregion
        #region Item Creation Block
        /// <summary>
        /// Factory for non-group items, called with the item's recycling id and JSON; while it is
        /// null, item JSON falls through to the base creation.
        /// </summary>
        public CPRowLayoutViewCreateItemBlock CreateItemBlock { get; set; }
        /// <summary>
        /// Picks the concrete type for a child record. An item whose recycling id equals the group
        /// recycling id becomes a group info, other items go to CreateItemBlock, and rows become
        /// CPRowLayoutRowInfo. Items, group ones included, are built here only when CreateItemBlock
        /// is set.
        /// </summary>
        protected override ActivityTrackingBackingStore CreateChildItemForProperty(string property, CPJSONObject store)
        {
            if (CPStringUtility.AreStringsEqual(property, ItemsKey))
            {
                if (this.CreateItemBlock != null)
                {
                    string recId = store.ResolveStringForKey(CPRowLayoutItemInfo.RecyclingIdentifierPropery);
                    if (CPStringUtility.AreStringsEqual(recId, CPRowLayoutItemGroupInfo.GroupRecyclingId))
                    {
                        return new CPRowLayoutItemGroupInfo(this.ContextId, store);
                    }
                    else
                    {
                        return this.CreateItemBlock(recId, store);
                    }
                }
            }
            else if (CPStringUtility.AreStringsEqual(property, RowsKey))
            {
                return new CPRowLayoutRowInfo(store);
            }

            return base.CreateChildItemForProperty(property, store);
        }

        #endregion
        #region Public Properties
        public static string ItemsKey = "items";
        public static string RowsKey = "rows";
        /// <summary>
        /// Marks the end of a row's item chain; it is never a real item id.
        /// </summary>
        public static string LastItemKey = "last";
        /// <summary>
        /// Pseudo row id meaning "before the first row", understood by GetNextRowIndex.
        /// </summary>
        public static string BeforeFirstRowKey = "first";
        #endregion
        #region Lookup Helpers
        public CPList ItemIds
        {
            get { return this.ResolveChildListIds(CPRowLayoutInfo.ItemsKey); }
        }
        public CPList RowIds
        {
            get { return this.ResolveChildListIds(CPRowLayoutInfo.RowsKey); }
        }
        public CPRowLayoutRowInfo ResolveRow(string rowId)
        {
            return (CPRowLayoutRowInfo)this.ResolveChildListItembyId(CPRowLayoutInfo.RowsKey, rowId);
        }
        public CPRowLayoutItemInfo ResolveItem(string itemId)
        {
            return (CPRowLayoutItemInfo)this.ResolveChildListItembyId(CPRowLayoutInfo.ItemsKey, itemId);
        }
        #endregion
        #region Cleanup
        /// <summary>
        /// Deletes each row that had no top-level item at the last layout build and then empties
        /// the list, so a second call removes nothing until the layout is rebuilt. A row counts as
        /// used only when a top-level item names it.
        /// </summary>
        public void CleanupUnusedRows()
        {
            this.EnsureLayoutStructure();
            if (this._unusedRows.Count > 0)
            {
                for (int i = 0; i < this._unusedRows.Count; i++)
                {
                    string rid = (string)this._unusedRows[i];
                    this.RemoveChildItemForProperty(CPRowLayoutInfo.RowsKey, this.ResolveRow(rid));
                }
                this._unusedRows.Clear();
            }
        }
        #endregion
        #region Layout
        #region Layout Building
        /// <summary>
        /// Rebuilds only when nothing has been built yet or the layout is dirty. All three caches
        /// are replaced rather than patched, and the dirty flag is cleared first.
        /// </summary>
        private void EnsureLayoutStructure()
        {
            if (this._itemsByRow == null || this._layoutDirty)
            {
                this._layoutDirty = false;
                // Used as a set of row ids that hold at least one grouped child; the stored values
                // are ignored.
                var itemsWithParentRows = new CPDictionary();
                var ids = this.ItemIds;
                this._itemsByRow = new CPDictionary();
                this._unusedRows = new CPList();
                this._nextItemLookupTable = new CPDictionary();
                for (int i = 0; i < ids.Count; i++)
                {
                    var item = this.ResolveItem((string)ids[i]);
                    // don't deal with child items until we deal with their parents
                    if (CPStringUtility.IsNullOrEmpty(item.ParentItemIdentifier))
                    {
                        if (!NativeDictionaryUtility.ContainsKey(this._itemsByRow, item.RowIdentifier))
                            this._itemsByRow[item.RowIdentifier] = new CPList();
                        // Records the reverse link, keyed by the successor's id, so WalkBack and
                        // GetItemPointingToItemWithId can find a predecessor. The end sentinel is
                        // skipped because many rows end at it and would overwrite one another.
                        if (!CPStringUtility.AreStringsEqual(item.NextItemIdentifier, CPRowLayoutInfo.LastItemKey))
                            this._nextItemLookupTable[item.NextItemIdentifier] = item.Identifier;

                        ((CPList)this._itemsByRow[item.RowIdentifier]).Add(item.Identifier);
                    }
                    else
                    {
                        itemsWithParentRows[item.RowIdentifier] = "";
                    }
                }

                // Any row that no top-level item names is collected for CleanupUnusedRows.
                var rows = this.RowIds;
                for (int i = 0; i < rows.Count; i++)
                {
                    string rid = (string)rows[i];
                    if (NativeDictionaryUtility.ContainsKey(this._itemsByRow, rid) == false)
                        this._unusedRows.Add(rid);
                }

                // The first collected id of a row is only a starting point. For the chain
                // A->B->C->last with B collected first, WalkBack yields A, B and WalkForward adds
                // C, giving [A, B, C].
                var rowIds = NativeDictionaryUtility.GetKeys(this._itemsByRow);
                for (int i = 0; i < rowIds.Count; i++)
                {
                    string rid = (string)rowIds[i];
                    var order = new CPList();
                    var uorder = (CPList)this._itemsByRow[rid];
                    this.ResolveRow(rid).HasGroupedItems = NativeDictionaryUtility.ContainsKey(itemsWithParentRows, rid);
                    this.SortItems((string)uorder[0], order, this._nextItemLookupTable);
                    // The sorted list replaces the list in collection order.
                    this._itemsByRow[rid] = order;
                }
            }
        }
        /// <summary>
        /// Row id to the ordered list of top-level item ids in that row.
        /// </summary>
        private CPDictionary _itemsByRow;
        /// <summary>
        /// Maps an item id to the id of the item whose NextItemIdentifier points at it.
        /// </summary>
        private CPDictionary _nextItemLookupTable;
        /// <summary>
        /// Set by MarkDirty and by GroupItems; makes the next EnsureLayoutStructure rebuild.
        /// </summary>
        private bool _layoutDirty;
        /// <summary>
        /// Raised by every MarkDirty and cleared only by MarkMapped.
        /// </summary>
        private bool _needsMapping;
        /// <summary>
        /// Rows with no top-level item at the last build, consumed by CleanupUnusedRows.
        /// </summary>
        private CPList _unusedRows;

        /// <summary>
        /// Rebuilds first if needed. The dictionary returned is the cached one, which a later
        /// rebuild replaces rather than updates.
        /// </summary>
        public CPDictionary ItemsByRow
        {
            get
            {
                this.EnsureLayoutStructure();
                return this._itemsByRow;
            }
        }
        /// <summary>
        /// Produces the predecessors of itemId head first, then itemId itself, then its successors
        /// up to the end sentinel.
        /// </summary>
        private void SortItems(string itemId, CPList sortedList, CPDictionary nextItemLookupTable)
        {
            this.WalkBack(itemId, sortedList, nextItemLookupTable);
            var item = this.ResolveItem(itemId);
            this.WalkForward(item.NextItemIdentifier, sortedList);
        }
        /// <summary>
        /// Stops at null or "last"; the recursion grows one level per item in the chain.
        /// </summary>
        private void WalkForward(string itemId, CPList sortedList)
        {
            if (itemId != null && CPStringUtility.AreStringsEqual(itemId, CPRowLayoutInfo.LastItemKey) == false)
            {
                sortedList.Add(itemId);
                var item = this.ResolveItem(itemId);
                this.WalkForward(item.NextItemIdentifier, sortedList);
            }
        }
        /// <summary>
        /// Recurses to the head first, so ids are appended head first; an item with no recorded
        /// predecessor is the head.
        /// </summary>
        private void WalkBack(string itemId, CPList sortedList, CPDictionary nextItemLookupTable)
        {
            if (NativeDictionaryUtility.ContainsKey(nextItemLookupTable, itemId))
            {
                var left = (string)nextItemLookupTable[itemId];
                this.WalkBack(left, sortedList, nextItemLookupTable);
            }
            sortedList.Add(itemId);
        }
        #endregion
        #region Cloning
        /// <summary>
        /// Copies the JSON and the CreateItemBlock delegate. The cached layout and flags are not
        /// copied, so the clone builds its layout on first use.
        /// </summary>
        public CPRowLayoutInfo Clone()
        {
            return new CPRowLayoutInfo(this.ContextId, this.CloneJSON())
            {
                CreateItemBlock = this.CreateItemBlock
            };
        }
        /// <summary>
        /// Partial updates that touch rows or items invalidate the cached layout without asking for
        /// animation precalculation.
        /// </summary>
        protected override void FinishedUpdatingPartialForKeys(CPList keys)
        {
            base.FinishedUpdatingPartialForKeys(keys);
            // mark as dirty if we receive anything that affects our layout
            if (keys.Contains(CPRowLayoutInfo.RowsKey) || keys.Contains(CPRowLayoutInfo.ItemsKey))
            {
                this.MarkDirty(false);
            }
        }
        #endregion
        #endregion
        #region Dirty and Mapped
        /// <summary>
        /// The precalculation flag is overwritten, not combined, so a MarkDirty(false) after a
        /// MarkDirty(true) and before MarkMapped clears the earlier request.
        /// </summary>
        public void MarkDirty(bool needsAnimationPreCalculation)
        {
            this._layoutDirty = true;
            this._needsMapping = true;
            this._needsAnimation = true;
            this._needsAnimationPreCalc = needsAnimationPreCalculation;
        }
        private bool _needsAnimation;
        public bool NeedsAnimation
        {
            get
            {
                return this._needsAnimation;
            }
        }
        private bool _needsAnimationPreCalc;
        public bool NeedsAnimationPreCalc
        {
            get
            {
                return this._needsAnimationPreCalc;
            }
        }
        public bool NeedsMapping
        {
            get
            {
                return this._needsMapping;
            }
        }
        /// <summary>
        /// Clears every flag MarkDirty raises except the layout dirty flag, which only a rebuild
        /// clears.
        /// </summary>
        public void MarkMapped()
        {
            this._needsMapping = false;
            this._needsAnimation = false;
            this._needsAnimationPreCalc = false;
        }
        #endregion
        #region Manipulations

        #region Rows
        /// <summary>
        /// Appends, since -1 is InsertRow's append marker.
        /// </summary>
        private string AddRow(double heightPercent)
        {
            return this.InsertRow(heightPercent, -1);
        }
        /// <summary>
        /// A non-positive height is replaced by 0.3, so AddRow(0) and InsertRow(0, n) both create
        /// rows at 0.3. Any index other than -1 is passed to the insert as is. Returns the new
        /// row's generated id and does not mark the layout dirty.
        /// </summary>
        public string InsertRow(double heightPercent, int index)
        {
            if (heightPercent <= 0)
            {
                heightPercent = 0.3;
            }

            CPRowLayoutRowInfo row = new CPRowLayoutRowInfo();
            row.Identifier = NativeStringUtility.GenerateUID();
            row.HeightPercent = heightPercent;

            if (index == -1)
            {
                this.AddChildItemForProperty(CPRowLayoutInfo.RowsKey, row);
            }
            else
            {
                this.InsertChildItemForProperty(CPRowLayoutInfo.RowsKey, row, index);
            }

            return row.Identifier;
        }
        /// <summary>
        /// Returns null for null, for an unknown id and for a chain head. The table shows the links
        /// of the last rebuild, so inside a method that has already changed links it still answers
        /// for the old chain.
        /// </summary>
        public string GetItemPointingToItemWithId(string itemId)
        {
            this.EnsureLayoutStructure();

            if (itemId != null
                && this._nextItemLookupTable != null
                && this._nextItemLookupTable.ContainsKey(itemId))
            {
                return (string)this._nextItemLookupTable[itemId];
            }

            return null;
        }
        /// <summary>
        /// For rows [r0, r1, r2], r1 gives 2, r2 gives 3 (one past the end) and "first" gives 0; an
        /// unknown id gives -1.
        /// </summary>
        int GetNextRowIndex(string rowId)
        {
            int ret = -1;
            if (this.RowIds.Contains(rowId))
            {
                ret = this.RowIds.IndexOf(rowId) + 1;
            }
            else if (CPStringUtility.AreStringsEqual(rowId, CPRowLayoutInfo.BeforeFirstRowKey))
            {
                ret = 0;
            }

            return ret;
        }
        /// <summary>
        /// Reuses the row right after rowId when it has no top-level items or holds only
        /// itemIdToAdd. Otherwise it inserts a 0.3 row at that index, which also covers the
        /// position past the last row. Returns null for an unknown rowId.
        /// </summary>
        public string GetNextEmptyRowId(string rowId, string itemIdToAdd)
        {
            var nri = this.GetNextRowIndex(rowId);
            if (nri >= 0)
            {
                this.EnsureLayoutStructure();
                if (nri != this.RowIds.Count)
                {
                    var nextRid = (string)this.RowIds[nri];
                    CPList nextItems = null;
                    if (NativeDictionaryUtility.ContainsKey(this._itemsByRow, nextRid))
                    {
                        nextItems = (CPList)this._itemsByRow[nextRid];
                    }
                    if (nextItems == null || nextItems.Count == 0 || (nextItems.Count == 1 && nextItems.Contains(itemIdToAdd)))
                    {
                        return nextRid;
                    }
                }
                // Marked dirty before the insert so the next read rebuilds with the new row.
                this.MarkDirty(false);
                return this.InsertRow(0, nri);
            }
            return null;
        }
        /// <summary>
        /// Unlike GetNextEmptyRowId, this never creates a row; it returns null past the end or for
        /// an unknown id.
        /// </summary>
        public string ResolveNextRowId(string rowId)
        {
            var nri = this.GetNextRowIndex(rowId);
            if (nri >= 0 && nri != this.RowIds.Count)
            {
                return (string)this.RowIds[nri];
            }
            return null;
        }
        /// <summary>
        /// Goes through ItemsByRow so the cache is current; a row with no top-level items gives
        /// false.
        /// </summary>
        public bool RowOnlyContainsItem(string rowId, string itemId)
        {
            CPDictionary itemRows = this.ItemsByRow;
            if (NativeDictionaryUtility.ContainsKey(itemRows, rowId))
            {
                CPList items = (CPList)itemRows[rowId];
                if (items.Count == 1 && items.Contains(itemId))
                    return true;
            }
            return false;
        }
        #endregion
        #region Items

        #region Add, Remove, Move

        /// <summary>
        /// Appends the item at the end of its row, creating a row when RowIdentifier is null. Any
        /// identifier the item already had is replaced.
        /// </summary>
        public void AddItem(CPRowLayoutItemInfo item)
        {
            item.Identifier = NativeStringUtility.GenerateUID();

            // Read before any relinking so the row's ordered list still shows the current tail.
            CPDictionary itemRows = this.ItemsByRow;
            item.NextItemIdentifier = CPRowLayoutInfo.LastItemKey;
            // in this block we will be animating the item attaching itself
            item.JustAddedItem = true;

            if (item.RowIdentifier == null)
            {
                item.RowIdentifier = this.AddRow(0);
            }

            if (NativeDictionaryUtility.ContainsKey(itemRows, item.RowIdentifier))
            {
                CPList itemsInRow = (CPList)itemRows[item.RowIdentifier];
                if (itemsInRow.Count > 0)
                {
                    // The tail, which pointed at "last", now points at the new item, and the new
                    // item takes over the end.
                    string lastItemId = (string)itemsInRow[itemsInRow.Count - 1];
                    this.ResolveItem(lastItemId).NextItemIdentifier = item.Identifier;
                }
            }

            this.AddChildItemForProperty(CPRowLayoutInfo.ItemsKey, item);
            // True requests animation precalculation for the attach.
            this.MarkDirty(true);
        }
        /// <summary>
        /// Does nothing for an unknown id. A grouped child first dissolves its group, so its
        /// sibling takes the group's place. For a top-level item, the predecessor is relinked to
        /// the item's successor before the record is removed.
        /// </summary>
        public void RemoveItem(string itemId)
        {
            var item = this.ResolveItem(itemId);
            if (item != null)
            {
                if (!CPStringUtility.IsNullOrEmpty(item.ParentItemIdentifier))
                {
                    this.RemoveFromGroup(itemId);
                }
                else
                {
                    var itemPointingToItemToRemove = this.GetItemPointingToItemWithId(itemId);
                    if (itemPointingToItemToRemove != null)
                    {
                        this.ResolveItem(itemPointingToItemToRemove).NextItemIdentifier = item.NextItemIdentifier;
                    }
                }
                this.RemoveChildItemForProperty(CPRowLayoutInfo.ItemsKey, item);
                this.MarkDirty(false);
            }
        }
        /// <summary>
        /// Unlinks the item, then splices it in ahead of beforeItemId in rowId; a null beforeItemId
        /// makes the item point at "last". A grouped item's old group is dissolved last, while the
        /// lookups still show the old links.
        /// </summary>
        public void MoveItemBefore(string itemToMoveId, string rowId, string beforeItemId)
        {
            var itemToMove = this.ResolveItem(itemToMoveId);
            itemToMove.RowIdentifier = rowId;
            var itemPointingToItemToMove = this.GetItemPointingToItemWithId(itemToMoveId);
            if (itemPointingToItemToMove != null)
            {
                this.ResolveItem(itemPointingToItemToMove).NextItemIdentifier = itemToMove.NextItemIdentifier;
            }

            if (beforeItemId == null)
            {
                beforeItemId = CPRowLayoutInfo.LastItemKey;
            }
            else
            {
                var itemBeingDropped = this.GetItemPointingToItemWithId(beforeItemId);
                if (itemBeingDropped != null)
                {
                    this.ResolveItem(itemBeingDropped).NextItemIdentifier = itemToMoveId;
                }
            }
            itemToMove.NextItemIdentifier = beforeItemId;
            this.RemoveFromGroup(itemToMoveId);
            this.MarkDirty(false);
        }

        /// <summary>
        /// Example: for A-&gt;B-&gt;last, moving X after A gives X.next = B and A.next = X.
        /// afterItemId must resolve, since its link is read without a check.
        /// </summary>
        public void MoveItemAfter(string itemToMoveId, string rowId, string afterItemId)
        {
            var itemToMove = this.ResolveItem(itemToMoveId);
            itemToMove.RowIdentifier = rowId;
            var itemPointingToItemToMove = this.GetItemPointingToItemWithId(itemToMoveId);
            if (itemPointingToItemToMove != null)
            {
                this.ResolveItem(itemPointingToItemToMove).NextItemIdentifier = itemToMove.NextItemIdentifier;
            }

            var afterItem = this.ResolveItem(afterItemId);
            itemToMove.NextItemIdentifier = afterItem.NextItemIdentifier;
            afterItem.NextItemIdentifier = itemToMoveId;
            this.RemoveFromGroup(itemToMoveId);
            this.MarkDirty(false);
        }
        /// <summary>
        /// Removes the group record, clears both children's parent ids and lets the sibling inherit
        /// the group's place and next link. Example: P-&gt;G-&gt;N with children X and Y; removing
        /// X gives P-&gt;Y-&gt;N. If a move already pointed P at X, X is linked to Y instead,
        /// giving P-&gt;X-&gt;Y-&gt;N.
        /// </summary>
        private void RemoveFromGroup(string itemToRemoveId)
        {
            var itemToRemove = this.ResolveItem(itemToRemoveId);
            if (!CPStringUtility.IsNullOrEmpty(itemToRemove.ParentItemIdentifier))
            {
                var parent = this.ResolveItem(itemToRemove.ParentItemIdentifier);
                string otherItemId = (CPStringUtility.AreStringsEqual(parent.Child1Identifier, itemToRemoveId)) ? parent.Child2Identifier : parent.Child1Identifier;
                var otherItem = this.ResolveItem(otherItemId);

                this.RemoveChildItemForProperty(CPRowLayoutInfo.ItemsKey, parent);
                itemToRemove.ParentItemIdentifier = null;
                otherItem.ParentItemIdentifier = null;

                otherItem.NextItemIdentifier = parent.NextItemIdentifier;

                var itemPointingToItemToMove = this.GetItemPointingToItemWithId(parent.Identifier);
                if (itemPointingToItemToMove != null)
                {
                    var itemPointingTo = this.ResolveItem(itemPointingToItemToMove);
                    if (CPStringUtility.AreStringsEqual(itemPointingTo.NextItemIdentifier, itemToRemoveId))
                    {
                        itemToRemove.NextItemIdentifier = otherItemId;
                    }
                    else
                    {
                        itemPointingTo.NextItemIdentifier = otherItemId;
                    }
                }
                // Catches the case the predecessor branch did not reach, such as an item moved
                // before a group that heads its row, and points the item at the sibling.
                if (CPStringUtility.AreStringsEqual(itemToRemove.NextItemIdentifier, parent.Identifier))
                {
                    itemToRemove.NextItemIdentifier = otherItemId;
                }

            }
        }
        #endregion

        #region Grouping
        /// <summary>
        /// The first child is the top one, so here the moved item goes on top; MoveBelowItem puts
        /// it underneath.
        /// </summary>
        public void MoveAboveItem(string itemIdBeingAddedAbove, string itemIdBeingAddedTo)
        {
            this.GroupItems(itemIdBeingAddedAbove, itemIdBeingAddedTo, itemIdBeingAddedAbove, itemIdBeingAddedTo);
        }
        public void MoveBelowItem(string itemIdBeingAddedBelow, string itemIdBeingAddedTo)
        {
            this.GroupItems(itemIdBeingAddedTo, itemIdBeingAddedBelow, itemIdBeingAddedBelow, itemIdBeingAddedTo);
        }
        /// <summary>
        /// Swaps which child is on top.
        /// </summary>
        public void SwapChildren(string groupId)
        {
            var group = this.ResolveItem(groupId);
            string oldChild1 = group.Child1Identifier;
            group.Child1Identifier = group.Child2Identifier;
            group.Child2Identifier = oldChild1;

            this.MarkDirty(false);
        }
        /// <summary>
        /// Puts a new group in the target's place in the chain and takes the moved item out of its
        /// old spot. Example: A-&gt;T-&gt;M-&gt;B with MoveBelowItem(M, T) gives A-&gt;G-&gt;B,
        /// with T on top and M below.
        /// </summary>
        private void GroupItems(string topChild, string bottomChild, string itemBeingMovedId, string itemBeingAddedToId)
        {
            var itemBeingAddedTo = this.ResolveItem(itemBeingAddedToId);
            var itemBeingMoved = this.ResolveItem(itemBeingMovedId);

            // An already grouped item leaves its group first, and the layout is rebuilt at once so
            // the lookups below see the dissolved chain.
            if (!CPStringUtility.IsNullOrEmpty(itemBeingMoved.ParentItemIdentifier))
            {
                this.RemoveFromGroup(itemBeingMovedId);
                this._layoutDirty = true;
                this.EnsureLayoutStructure();
            }

            CPRowLayoutItemInfo item = new CPRowLayoutItemGroupInfo(this.ContextId, null);
            item.RowIdentifier = itemBeingAddedTo.RowIdentifier;
            item.Child1Identifier = topChild;
            item.Child2Identifier = bottomChild;
            item.Identifier = NativeStringUtility.GenerateUID();

            // When the moved item directly follows the target, the group skips over it: for
            // A->T->M->B the group's next is B.
            if (CPStringUtility.AreStringsEqual(itemBeingAddedTo.NextItemIdentifier, itemBeingMovedId))
            {
                item.NextItemIdentifier = itemBeingMoved.NextItemIdentifier;
            }
            else
            {
                item.NextItemIdentifier = itemBeingAddedTo.NextItemIdentifier;
            }

            // Normally the target's predecessor now points at the group. When that predecessor is
            // the moved item itself, the moved item's own predecessor is pointed at the group
            // instead.
            string itemPointingToItemBeingAddedToId = this.GetItemPointingToItemWithId(itemBeingAddedToId);
            if (itemPointingToItemBeingAddedToId != null)
            {
                if (CPStringUtility.AreStringsEqual(itemPointingToItemBeingAddedToId, itemBeingMovedId) == false)
                {
                    // make the item pointing to the item being added to point to the new group
                    this.ResolveItem(itemPointingToItemBeingAddedToId).NextItemIdentifier = item.Identifier;
                }
                else
                {
                    // otherwise make the item pointing to the item being moved point to the group
                    itemPointingToItemBeingAddedToId = this.GetItemPointingToItemWithId(itemBeingMovedId);
                    if (itemPointingToItemBeingAddedToId != null)
                    {
                        this.ResolveItem(itemPointingToItemBeingAddedToId).NextItemIdentifier = item.Identifier;
                    }
                }
            }

            // regardless of what we did above, we need to break the chain to the item being moved ID
            var itemPointingToItemBeingMoved = this.GetItemPointingToItemWithId(itemBeingMoved.Identifier);
            // A predecessor that is the target is left alone, since the target's link is reset to
            // "last" below.
            if (itemPointingToItemBeingMoved != null)
            {
                var item2 = this.ResolveItem(itemPointingToItemBeingMoved);
                if (CPStringUtility.AreStringsEqual(item2.NextItemIdentifier, itemBeingMoved.Identifier) && CPStringUtility.AreStringsEqual(itemPointingToItemBeingMoved, itemBeingAddedToId) == false)
                    item2.NextItemIdentifier = itemBeingMoved.NextItemIdentifier;
            }

            // Both children leave the chain: they take the group's row, point at "last" and are
            // reached only through the group.
            itemBeingMoved.ParentItemIdentifier = item.Identifier;
            itemBeingAddedTo.ParentItemIdentifier = item.Identifier;
            itemBeingMoved.RowIdentifier = item.RowIdentifier;
            itemBeingAddedTo.RowIdentifier = item.RowIdentifier;
            itemBeingMoved.NextItemIdentifier = CPRowLayoutInfo.LastItemKey;
            itemBeingAddedTo.NextItemIdentifier = CPRowLayoutInfo.LastItemKey;

            this.AddChildItemForProperty(CPRowLayoutInfo.ItemsKey, item);
            this.MarkDirty(false);
        }
        #endregion
        #endregion
        #endregion

    }
    #endregion
}
