/*
 * Turns an OLAP axis's positions into a flat list of header cells for a compact table view, with
 * one column of cells per hierarchy. After making sure positions are registered, CreateHeaderCells
 * walks the axis root recursively. Each member becomes a TableViewHeaderCellSource whose span
 * grows with its expanded children and with the later-hierarchy members it hosts, and leaf
 * positions are appended to orderedTuples. A HeaderTree, built from hierarchy-zero positions,
 * links members within and across hierarchies and computes each header's span and row origin. A
 * final pass places each source, maps its tuple to the original axis and copies in the tree's
 * values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    /// <summary>
    /// Builds the cells from the source axis, maps their tuple indexes onto the original axis and
    /// appends leaf position indexes to the orderedTuples list passed to the constructor.
    /// </summary>
    internal class TableCompactViewHeadersFactory : ITableViewHeadersFactory
    {
        /// <summary>
        /// Indexes headers by position item and links them within a hierarchy (parent and child)
        /// and across hierarchies (a header's next-hierarchy root and its siblings), then assigns
        /// row origins. All of this happens in the constructor, so the tree is complete once built.
        /// </summary>
        class HeaderTree
        {
            /// <summary>
            /// Holds one Header per distinct position item. AddHeader returns the stored header for
            /// an item already present, so a parent reached from several children is linked only
            /// once.
            /// </summary>
            Dictionary<PositionItemInfo<string, object>, Header> table;
            /// <summary>
            /// Number of levels seen per hierarchy, kept as the deepest depth plus one. It is sized
            /// by the hierarchy count, so a position item index at or above that count throws.
            /// </summary>
            int[] levelsByHierarchy;

            internal HeaderTree(IList<PositionItemInfo<string, object>> list, int hierarchyCount)
            {
                levelsByHierarchy = new int[hierarchyCount];
                // Linking must finish before row origins are computed, because HeaderSpan caches
                // its first result and CalcRowOrigins reads it.
                this.Initialize(list);
                this.CalcRowOrigins();
            }

            internal Header Root { get; private set; }


            /// <summary>
            /// Hierarchy-zero items that got no header in the first pass (depth above zero and no
            /// parent found in the list) get null from GetHeader and are skipped. The rest then
            /// have their next hierarchy linked.
            /// </summary>
            void Initialize(IList<PositionItemInfo<string, object>> list)
            {
                ProcessHierarchyZero(list);

                foreach (var item in list)
                {
                    Header h = this.GetHeader(item);

                    if (h != null)
                    {
                        this.ProcessNextHierarchy(h);
                    }
                }
            }

            /// <summary>
            /// Works in two passes. The first stores every item by key, makes the first depth-0
            /// item the Root and adds later depth-0 items as its siblings. The second links each
            /// item under the item named by its ParentKey. Keys must be unique, since
            /// Dictionary.Add throws on a repeated key.
            /// </summary>
            void ProcessHierarchyZero(IList<PositionItemInfo<string, object>> list)
            {
                Dictionary<string, PositionItemInfo<string, object>> parents = new Dictionary<string, PositionItemInfo<string, object>>(list.Count);
                for (int i = 0, iMax = list.Count; i < iMax; i++)
                {
                    var item = list[i];

                    parents.Add(item.Key, item);

                    if (item.PositionItemDepth == 0)
                    {
                        if (this.Root == null)
                        {
                            this.Root = AddHeader(item);
                        }
                        else
                        {
                            var header = AddHeader(item);
                            this.Root.SiblingHeaders.Add(header);
                            // Root's PreviousHierarchyParent is still null at this point, so each
                            // sibling gets null too.
                            header.PreviousHierarchyParent = this.Root.PreviousHierarchyParent;
                        }
                    }
                }

                for (int i = 0, iMax = list.Count; i < iMax; i++)
                {
                    PositionItemInfo<string, object> item = list[i];
                    PositionItemInfo<string, object> dummy = null;

                    string parentKey = item.ParentKey;
                    // An empty or unknown ParentKey leaves the item unlinked. AddHeader on the
                    // parent returns the header it already made in the first pass.
                    if (!string.IsNullOrEmpty(parentKey) && parents.TryGetValue(parentKey, out dummy))
                    {
                        Header parentHeader = this.AddHeader(dummy);
                        Header header = this.AddHeader(item);
                        parentHeader.AddChild(header);
                    }
                }
            }


            /// <summary>
            /// Builds the headers of the next hierarchy nested under previousHierarchy (its
            /// position item's Values) and recurses depth-first, so every hierarchy below is linked
            /// before the method returns. A header with no nested values belongs to the last
            /// hierarchy and ends the recursion.
            /// </summary>
            void ProcessNextHierarchy(Header previousHierarchy)
            {
                // try to get the hierarchy keys in the original order
                var values = previousHierarchy.PositionItem.Values;
                var count = previousHierarchy.PositionItem.Values.Count;

                if (count == 0)
                    return;


                // Keys of the nested items, so that children can find their parent within the same
                // set.
                Dictionary<string, PositionItemInfo<string, object>> parents = new Dictionary<string, PositionItemInfo<string, object>>(count);
                Header rootChild = null;

                foreach (var item in values)
                {
                    parents.Add(item.Key, item);

                    // The first depth-0 item becomes the next-hierarchy root and later depth-0
                    // items become its siblings, mirroring how hierarchy zero sets up Root.
                    if (item.PositionItemDepth == 0)
                    {
                        if (rootChild == null)
                        {
                            rootChild = AddHeader(item);
                        }
                        else
                        {
                            rootChild.SiblingHeaders.Add(AddHeader(item));
                        }
                    }
                }

                // A lone top-level item with no parent key is followed straight into its own next
                // hierarchy instead of going through the linking loop below.
                if ((count == 1) && (rootChild != null) && (rootChild.PositionItem.ParentKey == null))
                {
                    ProcessNextHierarchy(rootChild);
                }
                else
                {
                    foreach (var item in values)
                    {
                        PositionItemInfo<string, object> dummy = null;
                        Header header = null;
                        string parentKey = item.ParentKey;
                        // Items whose parent is found are attached as children. The rest still get
                        // a header, so their own next hierarchy is processed.
                        if (!string.IsNullOrEmpty(parentKey) && parents.TryGetValue(parentKey, out dummy))
                        {
                            Header parentHeader = this.AddHeader(dummy);
                            header = this.AddHeader(item);
                            parentHeader.AddChild(header);
                        }
                        else
                        {
                            header = this.AddHeader(item);
                        }

                        if (header != null)
                        {
                            this.ProcessNextHierarchy(header);
                        }
                    }
                }

                // Set after the recursion. Row origins computed later find the next-hierarchy root
                // and its siblings through these links, and the HeaderSpan of previousHierarchy
                // depends on NextHierarchyRoot.
                previousHierarchy.NextHierarchyRoot = rootChild;
                rootChild.PreviousHierarchyParent = previousHierarchy;

                foreach (var sibling in rootChild.SiblingHeaders)
                {
                    sibling.PreviousHierarchyParent = previousHierarchy;
                }
            }

            /// <summary>
            /// Returns the existing header for an item, or creates, stores and returns a new one.
            /// Creating it also raises the hierarchy's level count to depth plus one, so an item at
            /// depth 2 makes that hierarchy at least 3 levels deep.
            /// </summary>
            Header AddHeader(PositionItemInfo<string, object> positionItemInfo)
            {
                Header header = null;
                if (this.table != null)
                {
                    if (this.table.TryGetValue(positionItemInfo, out header))
                    {
                        return header;
                    }
                }
                else
                {
                    this.table = new Dictionary<PositionItemInfo<string, object>, Header>();
                }

                header = new Header(positionItemInfo);
                this.table.Add(positionItemInfo, header);

                int hierarchyIndex = positionItemInfo.PositionItemIndex;
                int depth = positionItemInfo.PositionItemDepth;
                this.levelsByHierarchy[hierarchyIndex] = Math.Max(this.levelsByHierarchy[hierarchyIndex], depth + 1);

                return header;
            }

            /// <summary>
            /// Unlike the indexer, this expects the table to exist already.
            /// </summary>
            Header GetHeader(PositionItemInfo<string, object> positionItemInfo)
            {
                Header header = null;
                if (!this.table.TryGetValue(positionItemInfo, out header))
                    return null;
                return header;
            }

            internal Header this[PositionItemInfo<string, object> positionItemInfo]
            {
                get
                {
                    Header header = null;
                    if (this.table == null || !this.table.TryGetValue(positionItemInfo, out header))
                        return null;
                    return header;
                }
            }

            /// <summary>
            /// Filters every header on each call, so the cost grows with the whole table. The order
            /// is that of the dictionary's values.
            /// </summary>
            public IEnumerable<Header> this[int hierarchy, int level]
            {
                get
                {
                    return this.table.Values.Where(h => (h.PositionItem.PositionItemIndex == hierarchy) && (h.PositionItem.PositionItemDepth == level));
                }
            }

            public IEnumerable<Header> this[int hierarchy]
            {
                get
                {
                    return this.table.Values.Where(h => (h.PositionItem.PositionItemIndex == hierarchy));
                }
            }

            /// <summary>
            /// Hierarchies outside the array report zero levels.
            /// </summary>
            public int GetLevelCount(int hierarchy)
            {
                if (hierarchy < this.levelsByHierarchy.Length)
                    return this.levelsByHierarchy[hierarchy];
                return 0;
            }

            /// <summary>
            /// Hierarchies are walked in ascending order and levels top-down inside each. This way
            /// every parent and every previous-hierarchy parent has its RowOrigin before any header
            /// that is placed relative to it.
            /// </summary>
            void CalcRowOrigins()
            {
                for (int h = 0, hMax = this.levelsByHierarchy.Length; h < hMax; h++)
                {
                    this.CalcRowOrigins(h);
                }
            }

            void CalcRowOrigins(int hierarchy)
            {
                for (int i = 0, iMax = this.levelsByHierarchy[hierarchy]; i < iMax; i++)
                {
                    this.CalcRowOrigins(hierarchy, i);
                }
            }

            /// <summary>
            /// Each header's CurrentChildOffset is a running counter of rows already handed to its
            /// dependants. A parent is advanced first by its own child levels. Later, when the next
            /// hierarchy is walked, it is advanced by the level-0 headers that name it as
            /// PreviousHierarchyParent, so those are placed after the children.
            /// </summary>
            void CalcRowOrigins(int hierarchy, int level)
            {
                IEnumerable<Header> headers = this[hierarchy, level];

                int levelOffset = 0;

                foreach (var header in headers)
                {
                    // Resets this header's counter before any of its dependants, which lie at
                    // deeper levels or in later hierarchies, use it.
                    header.CurrentChildOffset = 0;

                    // first level in the hierarchy
                    if (level == 0)
                    {
                        // first hierarchy 
                        if (hierarchy == 0)
                        {
                            // Top-level headers of the first hierarchy stack one after another:
                            // spans 3 and 2 give origins 0 and 3.
                            header.RowOrigin = levelOffset;
                            levelOffset += header.HeaderSpan;
                        }
                        else
                        {
                            if (header.Index == 0)
                            {
                                // A header with Index 0 restarts its previous-hierarchy parent's
                                // counter before taking its place.
                                header.PreviousHierarchyParent.CurrentChildOffset = 0;
                            }

                            // Placed at the parent's origin plus the rows already used under that
                            // parent. With the parent at row 4 and an earlier header of span 2
                            // under it, this header starts at row 6.
                            header.RowOrigin = header.PreviousHierarchyParent.RowOrigin;
                            header.RowOrigin += header.PreviousHierarchyParent.CurrentChildOffset;
                            header.PreviousHierarchyParent.CurrentChildOffset += header.HeaderSpan;
                        }
                    }
                    else
                    {
                        // Deeper levels sit under their parent in the same hierarchy, using the
                        // same offset rule.
                        Header parent = header.Parent;
                        header.RowOrigin = parent.RowOrigin + parent.CurrentChildOffset;
                        parent.CurrentChildOffset += header.HeaderSpan;
                    }
                }
            }
        }

        /// <summary>
        /// A node of the header tree: a position item with its children in the same hierarchy, its
        /// siblings, and links to the neighbouring hierarchies, plus the span and row origin
        /// computed for layout.
        /// </summary>
        internal class Header
        {
            List<Header> headers;
            int? headerSpan;
            List<Header> siblingHeaders;

            internal Header(PositionItemInfo<string, object> positionItem)
            {
                this.PositionItem = positionItem;
                // Index stays -1 until AddChild gives the header its place among its parent's
                // children.
                this.Index = -1;
            }

            internal PositionItemInfo<string, object> PositionItem { get; private set; }

            internal IList<Header> Headers
            {
                get
                {
                    if (this.headers == null)
                    {
                        this.headers = new List<Header>();
                    }

                    return this.headers;
                }
            }

            internal IList<Header> SiblingHeaders
            {
                get
                {
                    if (this.siblingHeaders == null)
                    {
                        this.siblingHeaders = new List<Header>();
                    }

                    return this.siblingHeaders;
                }
            }

            internal Header Parent { get; private set; }

            /// <summary>
            /// Used only for hiearchies > level 0.
            /// </summary>
            internal Header NextHierarchyRoot { get; set; }

            /// <summary>
            /// Used only for hierarchies > level 0
            /// </summary>
            internal Header PreviousHierarchyParent { get; set; }

            /// <summary>
            /// Rows covered by the header: the spans of its children, plus either the
            /// next-hierarchy root's span and its siblings' spans or one row of its own when there
            /// is no next hierarchy, and at least 1. A header with two leaf children and no next
            /// hierarchy gives 1 + 1 + 1 = 3. The value is cached on first read and not recomputed.
            /// </summary>
            internal int HeaderSpan
            {
                get
                {
                    if (!this.headerSpan.HasValue)
                    {
                        int span = 0;
                        GetHeaderSpan(this.headers, ref span);
                        if (this.NextHierarchyRoot != null)
                        {
                            span += this.NextHierarchyRoot.HeaderSpan;
                            GetHeaderSpan(this.NextHierarchyRoot.siblingHeaders, ref span);
                        }
                        else
                        {
                            span++;
                        }

                        this.headerSpan = Math.Max(span, 1);
                    }

                    return this.headerSpan.Value;
                }
            }

            /// <summary>
            /// Running count of rows already assigned to headers placed relative to this one; see
            /// CalcRowOrigins.
            /// </summary>
            internal int CurrentChildOffset { get; set; }

            internal int RowOrigin { get; set; }

            internal int Index { get; private set; }

            /// <summary>
            /// Sets Parent and Index together, so Index is the child's position in Headers.
            /// </summary>
            internal void AddChild(Header child)
            {
                int index = this.Headers.Count;
                this.Headers.Add(child);
                child.Parent = this;
                child.Index = index;
            }

            /// <summary>
            /// Reads the backing list rather than Headers, so a header without children creates no
            /// empty list.
            /// </summary>
            private static void GetHeaderSpan(List<Header> headers, ref int span)
            {
                if (headers == null)
                    return;

                foreach (var h in headers)
                {
                    span += h.HeaderSpan;
                }
            }

            public override string ToString()
            {
                return base.ToString();
            }
        }

        private Axis SourceAxis { get; set; }

        private Axis OriginalAxis { get; set; }

        /// <summary>
        /// Fixed to Vertical by the constructor, so the cell pass below takes the vertical branch.
        /// </summary>
        private HeaderCellsLayoutOrientation LayoutOrientation { get; set; }

        /// <summary>
        /// Fixed to false by the constructor, so an expanded member's cell is added after the cells
        /// of its children.
        /// </summary>
        private bool IsParentInFront { get; set; }

        /// <summary>
        /// Filled by CreateHeaderCells with leaf position indexes in layout order. The caller
        /// supplies the list, and it is appended to, not cleared.
        /// </summary>
        private IList<int> OrderedTuples { get; set; }

        public TableCompactViewHeadersFactory(Axis sourceAxis, Axis originalAxis, IList<int> orderedTuples)
        {
            this.SourceAxis = sourceAxis;
            this.OriginalAxis = originalAxis;

            this.LayoutOrientation = HeaderCellsLayoutOrientation.Vertical;
            this.IsParentInFront = false;
            this.OrderedTuples = orderedTuples;
        }

        /// <summary>
        /// Keeps the root's items that belong to the first hierarchy (PositionItemIndex 0), which
        /// are the input the HeaderTree is built from.
        /// </summary>
        private IList<PositionItemInfo<string, object>> GetHierarchyZeroPositions(PositionItemInfo<string, object> rootPositionInfo)
        {
            List<PositionItemInfo<string, object>> res = new List<PositionItemInfo<string, object>>();
            foreach (var item in rootPositionInfo.Values)
            {
                if (item.PositionItemIndex == 0)
                {
                    res.Add(item);
                }
            }

            return res;
        }

        /// <summary>
        /// Positions must be registered before RootPositionInfo is read, which is why registration
        /// is completed first. The same is done for the original axis before each tuple lookup.
        /// </summary>
        public IList<TableViewHeaderCell> CreateHeaderCells()
        {
            if (this.SourceAxis.PositionResolver.HasUnregisterdPositions)
            {
                this.SourceAxis.PositionResolver.CompleteRegisterPositions();
            }

            PositionItemInfo<string, object> root = this.SourceAxis.PositionResolver.RootPositionInfo;

            HeaderTree headerTree = new HeaderTree(this.GetHierarchyZeroPositions(root), root.PositionSize);
            // One list of cell sources per hierarchy, indexed by PositionItemIndex. The recursive
            // builder appends to these lists in layout order.
            IList<IList<TableViewHeaderCellSource>> rowCellsCollection = new List<IList<TableViewHeaderCellSource>>();
            IList<TableViewHeaderCell> cellsCollection = null;
            int rowIndex;

            for (int i = 0; i < root.PositionSize; i++)
            {
                rowCellsCollection.Add(new List<TableViewHeaderCellSource>());
            }

            CreateHeaderCells(root,
                root.PositionItemDepthMin, /* The depth of the child items in the root item. */
                rowCellsCollection,
                this.IsParentInFront,
                this.OrderedTuples);

            cellsCollection = new ArrayListCollection<TableViewHeaderCell>();
            rowIndex = 0;
            for (int i = 0; i < root.PositionSize; i++)
            {
                IList<TableViewHeaderCellSource> sources = rowCellsCollection[i];
                int columnIndex = 0;
                int maxHeaderSpan = 0;

                foreach (TableViewHeaderCellSource source in sources)
                {
                    int cellColumnIndex;
                    int columnSpan;
                    int cellRowIndex;
                    int rowSpan;

                    // Horizontal puts hierarchies in rows and spans across columns. Vertical swaps
                    // the two, so each hierarchy becomes a column and the running offset becomes
                    // the row index.
                    if (this.LayoutOrientation == HeaderCellsLayoutOrientation.Horizontal)
                    {
                        cellColumnIndex = columnIndex;
                        columnSpan = source.HeaderSpanSource.SpanValue;
                        cellRowIndex = rowIndex;
                        rowSpan = 1;
                    }
                    else
                    {
                        cellColumnIndex = rowIndex;
                        columnSpan = 1;
                        cellRowIndex = columnIndex;
                        rowSpan = source.HeaderSpanSource.SpanValue;
                    }

                    // The caption comes from the member at this hierarchy in the source item's own
                    // tuple. The tuple index comes from the leaf tuple chosen by
                    // CreateHostedHeaderCells, translated into an index on the original axis.
                    IPositionItem<string, object> positionItem = this.SourceAxis.Tuples[source.PositionItemInfo.PositionIndex][source.PositionItemInfo.PositionItemIndex];
                    Data.Tuple generalTuple = this.SourceAxis.Tuples[source.TupleIndex];

                    if (this.OriginalAxis.PositionResolver.HasUnregisterdPositions)
                    {
                        this.OriginalAxis.PositionResolver.CompleteRegisterPositions();
                    }
                    int tupleIndex = this.OriginalAxis.PositionResolver.GetPositionIndex(generalTuple);
                    // Sources without a header in the tree get span and origin 0.
                    Header h = headerTree[source.PositionItemInfo];
                    int headerSpanX = h != null ? h.HeaderSpan : 0;
                    int tupleRowOrigin = h != null ? h.RowOrigin : 0;

                    TableViewHeaderCell cell = new TableViewHeaderCell()
                    {
                        AxisName = this.SourceAxis.Name,
                        HierarchyNumber = source.PositionItemInfo.PositionItemIndex,
                        LevelNumber = source.PositionItemInfo.PositionItemDepth,
                        Caption = positionItem.Caption,
                        ColumnIndex = cellColumnIndex,
                        ColumnSpan = columnSpan,
                        IsExpanded = source.IsExpanded,
                        IsExpandable = source.IsExpandable,
                        TupleIndex = tupleIndex,
                        MemberIndex = source.PositionItemInfo.PositionItemIndex,
                        RowIndex = cellRowIndex,
                        RowSpan = rowSpan,
                        HeaderSpan = headerSpanX,
                        RowOrigin = tupleRowOrigin
                    };

                    // Only ordinary sources move the offset. A source with span 3 at offset 2
                    // moves the next one to 5.
                    if (!source.IsHeaderCellGroup)
                    {
                        //updating the index where we want to put the upcoming cell
                        columnIndex += source.HeaderSpanSource.SpanValue;
                    }

                    cellsCollection.Add(cell);
                }

                // maxHeaderSpan is not raised in the loop, so each hierarchy moves the index by
                // one.
                rowIndex += maxHeaderSpan + 1;
            }

            return cellsCollection;
        }


        /// <summary>
        /// Entry point of the recursion. One LevelSpanManager, sized by the hierarchy count, is
        /// shared by the whole walk, and each top-level item of the host starts its own subtree.
        /// </summary>
        private static void CreateHeaderCells(
            PositionItemInfo<string, object> hostPositionItemInfo,
            int topMostPositionItemDetph,
            IList<IList<TableViewHeaderCellSource>> headerCellsCollections,
            bool isParentInFront,
            IList<int> orderedTuples)
        {
            LevelSpanManager manager = new LevelSpanManager(hostPositionItemInfo.PositionSize);
            foreach (var item in hostPositionItemInfo.Values.Where(pi => pi.PositionItemDepth == topMostPositionItemDetph))
            {
                TableViewHeaderCellSource headerCellSource;
                int span;
                CreateHeaderCells(hostPositionItemInfo, item, headerCellsCollections,
                  manager, isParentInFront, orderedTuples,
                  out headerCellSource, out span);
            }
        }


        /// <summary>
        /// Handles the members of the next hierarchy nested under positionItemInfo, found at its
        /// minimum depth. Their spans are added to the host cell's span, plus one for each child
        /// that has an expanded group, and then one is taken off, so two hosted children of spans a
        /// and b add a + b - 1. With nothing hosted, the item is a leaf and its position index is
        /// appended to orderedTuples.
        /// </summary>
        private static void CreateHostedHeaderCells(PositionItemInfo<string, object> positionItemInfo,
                                         IList<IList<TableViewHeaderCellSource>> headerCellCollections,
                                         LevelSpanManager spanManager,
                                         bool isParentInFront,
                                         TableViewHeaderCellSource headerCellSource,
                                         IList<int> orderedTuples)
        {
            IList<PositionItemInfo<string, object>> childPositions = positionItemInfo.Values.Where(pi => pi.PositionItemDepth == positionItemInfo.PositionItemDepthMin).ToList();
            if (childPositions.Count > 0)
            {
                foreach (var item in childPositions)
                {
                    TableViewHeaderCellSource childHeaderCellSource;
                    int childSpan;
                    CreateHeaderCells(positionItemInfo, item, headerCellCollections,
                      spanManager, isParentInFront, orderedTuples,
                      out childHeaderCellSource, out childSpan);

                    headerCellSource.HeaderSpanSource.SpanValue += childSpan;
                    if (childHeaderCellSource.HeaderCellGroup != null)
                    {
                        headerCellSource.HeaderSpanSource.SpanValue += 1;
                    }
                }


                headerCellSource.HeaderSpanSource.SpanValue -= 1;
            }
            else
            {
                orderedTuples.Add(positionItemInfo.PositionIndex);
            }

            // Both branches give the cell the position index of its own item; an expanded cell's
            // group copies it later.
            headerCellSource.TupleIndex = positionItemInfo.PositionIndex;
        }


        /// <summary>
        /// Builds the source for one member, then recursively for its expanded children in the same
        /// hierarchy and for the members it hosts in later hierarchies. It reports the source and
        /// the rows it covers through the out parameters.
        /// </summary>
        private static void CreateHeaderCells(
          PositionItemInfo<string, object> hostPositionItemInfo,
          PositionItemInfo<string, object> positionItemInfo,
          IList<IList<TableViewHeaderCellSource>> headerCellCollections,
          LevelSpanManager spanManager,
          bool isParentInFront,
          IList<int> orderedTuples,
          out TableViewHeaderCellSource headerCellSource,
          out int totalSpan)
        {

            IList<TableViewHeaderCellSource> cellCollection = headerCellCollections[positionItemInfo.PositionItemIndex];
            // Members at the same hierarchy and depth share one level span source from the
            // manager.
            SpanSource spanSource = spanManager.GetSpanSource(positionItemInfo.PositionItemIndex, positionItemInfo.PositionItemDepth);

            TableViewHeaderCellSource cellSource = new TableViewHeaderCellSource()
            {
                LevelSpanSource = spanSource,
                PositionItemInfo = positionItemInfo,
                IsExpandable = positionItemInfo.IsExpandable
            };
            headerCellSource = cellSource;

            // With the parent in front, the cell and its hosted members are added before any
            // expanded children.
            if (isParentInFront)
            {
                cellCollection.Add(cellSource);
                CreateHostedHeaderCells(positionItemInfo, headerCellCollections,
                    spanManager, true, cellSource, orderedTuples);
            }

            IList<PositionItemInfo<string, object>> childPositions = null;
            if (positionItemInfo.IsExpanded)
            {
                // Children are the host's items whose ParentKey equals this item's key.
                childPositions = hostPositionItemInfo.Values.Where(pi => pi.ParentKey == positionItemInfo.Key).ToList();
            }

            if (childPositions != null &&
              childPositions.Count > 0)
            {
                // Collects the spans of the expanded children. It is reached from the cell through
                // HeaderCellGroup and is not added to a hierarchy list.
                TableViewHeaderCellSource childHeaderCellGroup = new TableViewHeaderCellSource()
                {
                    IsHeaderCellGroup = true,
                    PositionItemInfo = positionItemInfo,
                    IsExpandable = positionItemInfo.IsExpandable
                };

                foreach (var item in childPositions)
                {
                    TableViewHeaderCellSource childHeaderCellSource;
                    int childSpan;
                    CreateHeaderCells(hostPositionItemInfo, item, headerCellCollections,
                        spanManager, isParentInFront, orderedTuples,
                        out childHeaderCellSource, out childSpan);

                    childHeaderCellGroup.HeaderSpanSource.SpanValue += childSpan;
                    if (childHeaderCellSource.HeaderCellGroup != null)
                    {
                        childHeaderCellGroup.HeaderSpanSource.SpanValue += 1;
                    }
                }

                // The running sum counts each child's span plus one for each child with its own
                // group, then removes one. For children of spans 2 and 3 where the second is
                // expanded, this gives 2 + 3 + 1 - 1 = 5.
                childHeaderCellGroup.HeaderSpanSource.SpanValue -= 1;

                cellSource.IsExpanded = true;
                cellSource.IsExpandable = true;
                cellSource.HeaderCellGroup = childHeaderCellGroup;
                if (!isParentInFront)
                {
                    cellCollection.Add(cellSource);
                    CreateHostedHeaderCells(positionItemInfo, headerCellCollections,
                        spanManager, false, cellSource, orderedTuples);

                }

                // Read after CreateHostedHeaderCells has set the cell's TupleIndex, in either
                // branch above.
                childHeaderCellGroup.TupleIndex = cellSource.TupleIndex;
                // The cell and its group overlap by one row: a cell span of 4 and a group span of
                // 5 give a total of 8.
                totalSpan = cellSource.HeaderSpanSource.SpanValue + childHeaderCellGroup.HeaderSpanSource.SpanValue - 1;
            }
            else
            {
                //the below means that the header is expanded, but there are no hosted elements.
                //in such case we want to know at the cell level that such cell is actually expanded; for representation and interaction purposee.
                if (positionItemInfo.IsExpanded)
                {
                    cellSource.IsExpandable = false;
                }

                if (!isParentInFront)
                {
                    cellCollection.Add(cellSource);
                    CreateHostedHeaderCells(positionItemInfo, headerCellCollections,
                        spanManager, false, cellSource, orderedTuples);
                }

                // A collapsed or childless member covers only its own span, which already includes
                // anything it hosts.
                totalSpan = cellSource.HeaderSpanSource.SpanValue;
            }
        }
    }
}
