/*
 * Turns the row or column layout of an OLAP data source into an MDX axis made of sets of elements.
 * CreateAxis builds the axis once and caches it until ClearAxis; without position info, or when
 * the root hosts nothing valid, it emits one flat set from the source axis elements, otherwise
 * GenerateSets walks the tree of position items, pruning each node with ValidateHostedItems and
 * closing each branch with AddElementsToSet. ExtendAxis instead turns chosen expanded position
 * items into extra sets, adding them to the given axis and to a new axis it returns.
 * CreateValidationEntries fills _measureListIndex and _measureNames before the tree walk reads
 * them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Xmla
{
    internal enum MdxDimensionAxisCreateMode { Create, Extend, Change }

    internal class MdxDimensionAxisProvider : IMdxDimensionAxisProvider
    {
        private PositionItemInfo<string, object> _rootPositionInfo;
        /// <summary>
        /// Maps a hierarchy unique name to the collection its levels go into, so AddElementsToSet
        /// puts the levels of one hierarchy side by side in a single collection element.
        /// </summary>
        private IDictionary<string, MdxElementCollectionElement> _hierarchyLevelsCollection = new Dictionary<string, MdxElementCollectionElement>();
        // value dla _measureListIndex represents the index for member list ( in default position is -1)
        private IList<string> _measureNames = new List<string>();
        /// <summary>
        /// Set by CreateValidationEntries; it stays -1 unless the source has more than one measure
        /// and the list sits on the axis being built, and a value of 0 makes GenerateSets skip the
        /// level-members baseline set.
        /// </summary>
        private int _measureListIndex = -1;

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the MdxDimensionAxisProvider class.
        /// Used for axis creation.
        /// </summary>
        /// <param name="xmlaDataSource"></param>
        /// <param name="mdxSettings"></param>
        /// <param name="rootPositionInfo"></param>
        public MdxDimensionAxisProvider(IOlapDataSource xmlaDataSource,
            MdxDimensionAxisSettings mdxSettings,
            IList<ICoreOlapElement> sourceAxis, 
            PositionItemInfo<string, object> rootPositionInfo)
        {
            // Only the creation path needs the data source: CreateValidationEntries reads its axes
            // and measures, and AddElementsToSet asks it for hierarchy levels.
            if (xmlaDataSource == null) { throw new ArgumentNullException("xmlaDataSource"); }

            this.XmlaDataSource = xmlaDataSource;
            this.MdxSettings = mdxSettings;
            this.SourceAxis = sourceAxis;
            this.RootPositionInfo = rootPositionInfo;
        }

        /// <summary>
        /// Initializes a new instance of the MdxDimensionAxisProvider class.
        /// Used for axis extend.
        /// </summary>
        /// <param name="curentResultAxis"></param>
        /// <param name="mdxSettings"></param>
        /// <param name="positionsToExtend"></param>
        public MdxDimensionAxisProvider(Axis curentResultAxis,
            MdxDimensionAxisSettings mdxSettings,
            IList<IPositionItem<string,object>> positionsToExtend)
        {
            // Leaves XmlaDataSource, SourceAxis and RootPositionInfo null; with SourceAxis null,
            // ValidateHostedItems and AddElementsToSet do nothing during ExtendAxis, so extension
            // sets carry no trailing source elements.
            this.MdxSettings = mdxSettings;
            this.CurrentResultAxis = curentResultAxis; 
            this.PositionsToExtend = positionsToExtend;
        }

        #endregion // Constructors

        #region Public Properties

        /// <summary>
        /// Cached result of CreateAxis; ClearAxis sets it to null so the next CreateAxis call
        /// rebuilds the axis.
        /// </summary>
        public IMdxAxis Axis { get; private set; }
        public PositionItemInfo<string, object> RootPositionInfo
        {
            get { return _rootPositionInfo; }
            set { _rootPositionInfo = value; }
        }
        public MdxDimensionAxisSettings MdxSettings { get; set; }
        public IOlapDataSource XmlaDataSource { get; private set; }
        public IList<ICoreOlapElement> SourceAxis { get; private set; }
        public IList<IPositionItem<string,object>> PositionsToExtend { get; private set; }
        public Axis CurrentResultAxis { get; private set; }
        #endregion // Public Properties

        #region Methods

        #region Public Methods

        internal void ClearAxis() { this.Axis = null; }


        /// <summary>
        /// Using the already created axis extends it with the specified position item
        /// </summary>
        /// <param name="axisToExtend">The axis which should be extended with the new rows or columns</param>
        /// <param name="axisIndex">1 - for rows and 0 for columns</param>
        /// <returns></returns>
        public IMdxAxis ExtendAxis(IMdxAxis axisToExtend, int axisIndex)
        {
            // The cast needs an MdxAxis; its settings supply the set settings for each expansion
            // set built below.
            MdxAxis mdxAxisToExtend = (MdxAxis)axisToExtend;
            var positionsToExtend = this.PositionsToExtend;
            var resolver = this.CurrentResultAxis.PositionResolver;

            // The new axis takes the index of the axis being extended and receives only the sets
            // produced by this call.
            IMdxAxis extendedAxis = new MdxAxis(axisToExtend.AxisIndex, (MdxAxisSettings)this.MdxSettings);
            foreach (var positionItemToExpand in positionsToExtend)
            {
                var expandSet = new MdxSet(((MdxDimensionAxisSettings)mdxAxisToExtend.MdxSettings).MdxSetSettings);
                IList<IMdxSet> sets = new List<IMdxSet>();
                // Asks the result axis' resolver for the host info at the expanded item's index
                // within its position; its entries are searched below for the expanded item's key.
                var extendedHostPositionItemInfo = resolver.GetHostPositionItemInfo(positionItemToExpand.Position, positionItemToExpand.Position.IndexOf(positionItemToExpand));
                // Builds the prefix: items before the expanded one become single members at their
                // depth, the expanded item becomes a children element with depth -1, and the break
                // leaves out later items. E.g. position [A, B, C] expanding B gives {A,
                // Children(B)}.
                foreach (IHierarchicalPositionItem<string, object> mdxElement in positionItemToExpand.Position.GetItems())
                {
                    IMdxElement element;
                    if (mdxElement == positionItemToExpand)
                    {
                        element = new MdxChildrenCollectionElement(mdxElement.Key, mdxElement.Key, -1, null, null);
                        expandSet.AddElement(element);
                        break;
                    }
                    element = new MdxSingleElement(mdxElement.Key, mdxElement.Key, mdxElement.Depth);
                    expandSet.AddElement(element);
                }

                // Matches the expanded item by key among the host entries; when none matches, this
                // item contributes no sets.
                var positionItemInfo = extendedHostPositionItemInfo.Values
                    .Where(pi => pi.Key == positionItemToExpand.Key)
                    .FirstOrDefault();
                if (positionItemInfo != null)
                {
                    // Nothing nested under the expanded item, so the prefix set alone is the
                    // extension.
                    if (positionItemInfo.Count == 0)
                    {
                        sets.Add(expandSet);
                    }
                    else
                    {
                        // One set per nested entry at minimum depth, each a clone of the prefix
                        // plus that member; addSetIfHasChildren false lists every leaf, and
                        // addChildren false keeps children of expanded entries out.
                        AddRootPositionsToSet(positionItemInfo, expandSet, sets, false, true, false);
                    }
                    foreach (var mdxSet in sets)
                    {
                        // The same set objects go into both axes, so the existing axis grows and
                        // the returned axis holds just the new part.
                        axisToExtend.AddSet(mdxSet);
                        extendedAxis.AddSet(mdxSet);
                    }
                }
            }
            return extendedAxis;
        }
       
        #endregion // Public Methods
      
        #region Private Methods
        
        private void GenerateSets(PositionItemInfo<string, object> hostPositionItemInfo, IList<IMdxSet> sets)
        {
            // Unless the measure list is the first source element, a level-members baseline is
            // built first by GenerateMainRootSet.
            if (_measureListIndex != 0)
            {
                MdxSet initialSet = new MdxSet(this.MdxSettings.MdxSetSettings);
                if (_measureListIndex == -1)
                {  // _measureListIndex == -1 -> measures are not inserted into member list
                    // Listed now and filled in place, because GenerateMainRootSet adds elements to
                    // this same object; when a measure list is present that method lists sets
                    // itself.
                    sets.Add(initialSet);
                }
                GenerateMainRootSet(hostPositionItemInfo, initialSet, sets);
                // Second pass from an empty set: with addSetIfHasChildren true and hasChildren
                // false, AddPositionToSet lists no set of its own, so only expanded members add
                // their children sets.
                AddRootPositionsToSet(hostPositionItemInfo, new MdxSet(this.MdxSettings.MdxSetSettings), sets, true, false, true);
            }
            else
            {
                // With measures first, each root entry gets its own set because
                // addSetIfHasChildren is false, plus children sets for expanded entries.
                AddRootPositionsToSet(hostPositionItemInfo, new MdxSet(this.MdxSettings.MdxSetSettings), sets, false, false, true);
            }
        }

        private void GenerateMainRootSet(PositionItemInfo<string, object> hostPositionItemInfo, IMdxSet set, IList<IMdxSet> sets)
        {
            // Entries at the host's minimum depth; if there are none, this branch adds nothing.
            var depthInfos = hostPositionItemInfo.Values.Where(pi => pi.PositionItemDepth == hostPositionItemInfo.PositionItemDepthMin).ToList();
            if (depthInfos.Count == 0) { return; }
            // The hosted entries are measures when the measure list sits right after the host in
            // the source axis, e.g. _measureListIndex 2 with host index 1.
            if (_measureListIndex == hostPositionItemInfo.PositionItemIndex + 1)
            {
                // Each depth-0 measure entry gets a clone of the set plus that measure, listed
                // before it is filled.
                foreach (var pi in hostPositionItemInfo.Values.Where(pi => pi.PositionItemDepth == 0))
                {
                    var newSet = set.Clone();
                    MdxSingleElement element = new MdxSingleElement(pi.PositionItem.Key, pi.PositionItem.Key, 0);

                    newSet.AddElement(element);
                    sets.Add(newSet);
                    ValidateHostedItems(pi);
                    if (pi.Count == 0)  // In this case we are processing the MeasureList 
                    { AddElementsToSet(this.SourceAxis, pi.PositionItemIndex + 1, newSet); }
                    else
                    {
                        // Entries nested under the measure continue the baseline on the cloned
                        // set.
                        GenerateMainRootSet(pi, newSet, sets);
                    }
                }
            }
            else
            {
                // Otherwise only the first minimum-depth entry is used: its hierarchy level at
                // that depth enters the set as a level-members element, so one set covers every
                // entry of that level.
                var pi = depthInfos[0];
                MdxLevelMembersElement element = new MdxLevelMembersElement(pi.HierarchyLevelKey, pi.HierarchyLevelKey, hostPositionItemInfo.PositionItemDepthMin);

                set.AddElement(element);
                ValidateHostedItems(pi);
                // No hosted entries are left, so the source elements after this item are appended
                // to the same set.
                if (pi.Count == 0)
                {
                    // When _measureListIndex is -1, GenerateSets has already listed this set.
                    if (_measureListIndex != -1) sets.Add(set); // measures are inserted into member list
                    AddElementsToSet(this.SourceAxis, pi.PositionItemIndex + 1, set);
                }
                else
                {
                    // Recursion adds the next nested level to the same set object.
                    GenerateMainRootSet(pi, set, sets);
                }
            }
        }

        #endregion // Private Methods
        
        #endregion // Methods

        public IMdxAxis CreateAxis(int axisIndex)
        {
            // Later calls return the cached axis until ClearAxis runs.
            if (this.Axis != null) { return this.Axis; }
            // Without position info the axis is a single set of all source axis elements from
            // index 0.
            if (this.RootPositionInfo == null)
            {
                this.Axis = CreateAxis(axisIndex, this.SourceAxis);
                return this.Axis;
            }
            // Must run before any ValidateHostedItems call, which reads _measureNames, and before
            // GenerateSets, which reads _measureListIndex.
            CreateValidationEntries(axisIndex);

            // Pruning can leave the root with no entries, and then the axis falls back to the flat
            // single set.
            ValidateHostedItems(this.RootPositionInfo);
            if (this.RootPositionInfo.Count == 0)
            {
                this.Axis = CreateAxis(axisIndex, this.SourceAxis);
                return this.Axis;
            }

            IList<IMdxSet> sets = new List<IMdxSet>();
            GenerateSets(this.RootPositionInfo, sets);
            // Each generated set becomes one set of the new axis, in generation order.
            IMdxAxis newAxis = new MdxAxis(axisIndex, (MdxAxisSettings)this.MdxSettings);
            foreach (var set in sets)
            {
                newAxis.AddSet(set);
            }
            this.Axis = newAxis;
            return newAxis;
        }

        private void CreateValidationEntries(int axisIndex)
        {
            bool columnsExist = XmlaDataSource.ColumnAxis.Count > 0;
            bool rowsExist = XmlaDataSource.RowAxis.Count > 0;
            // Reset on each call; with one measure or none it stays -1.
            _measureListIndex = -1;

            if (XmlaDataSource.Measures.Count > 1)
            {
                // For columns (index 0) the index is taken when columns exist and the list is on
                // columns, or when there are no columns, rows exist and the list is on rows; for
                // rows (index 1) only when rows exist and the list is on rows. Any other index
                // leaves -1.
                if (axisIndex == 0)
                {
                    if (columnsExist)
                    {
                        if (XmlaDataSource.MeasureListLocation == MeasureListLocation.Columns)
                            _measureListIndex = XmlaDataSource.MeasureListIndex;
                    }
                    else if (rowsExist && XmlaDataSource.MeasureListLocation == MeasureListLocation.Rows)
                        _measureListIndex = XmlaDataSource.MeasureListIndex;
                }
                else if (axisIndex == 1)
                {
                    if (rowsExist && XmlaDataSource.MeasureListLocation == MeasureListLocation.Rows)
                        _measureListIndex = XmlaDataSource.MeasureListIndex;
                }
            }
            // Collects each measure's unique name for the filtering in ValidateHostedItems,
            // whichever axis holds the list.
            foreach (var measure in XmlaDataSource.Measures)
            {
                _measureNames.Add(measure.UniqueName);
            }
        }

        private void ValidateHostedItems(PositionItemInfo<string, object> positionItemInfo)
        {
            // Does nothing without a source axis. Entries hosted under an item describe the source
            // element right after it, at PositionItemIndex + 1; e.g. an item at index 0 hosts
            // entries for SourceAxis[1]. Past the end of the source axis nothing can be hosted, so
            // the else branch clears all entries.
            if (this.SourceAxis != null)
            {
                int axisIndex = positionItemInfo.PositionItemIndex + 1;
                if (axisIndex < SourceAxis.Count)
                {
                    ICoreOlapElement element = SourceAxis[axisIndex];
                    if (element is MeasureList)
                    {
                        // Iterates a snapshot because Remove changes the collection; entries whose
                        // key is not a known measure unique name are dropped.
                        foreach (var pi in positionItemInfo.Values.ToList())
                        {
                            if (!_measureNames.Contains(pi.Key))
                            {
                                positionItemInfo.Remove(pi.Key);
                            }
                        }
                    }
                    var hierarchy = element as Hierarchy;
                    if (hierarchy != null)
                    {
                        // Only the first entry's hierarchy key is checked; if it differs from the
                        // expected hierarchy, every entry is cleared. Level elements get no check.
                        var pi = positionItemInfo.Values.FirstOrDefault();
                        if (pi != null && pi.HierarchyKey != hierarchy.UniqueName)
                        {
                            positionItemInfo.Clear();
                            return;
                        }
                    }
                }
                else { positionItemInfo.Clear(); } // no other hosted items in positionItemInfo (not matching SourceAxis).
            }
        }

        private IMdxAxis CreateAxis(int axisIndex, IList<ICoreOlapElement> dataSourceAxis)
        {
            // One set holding every element of the given list, from index 0.
            IMdxSet set = new MdxSet(this.MdxSettings.MdxSetSettings);
            AddElementsToSet(dataSourceAxis, 0, set);
            IMdxAxis axis = new MdxAxis(axisIndex, (MdxAxisSettings)this.MdxSettings);
            axis.AddSet(set);
            return axis;
        }

        private void AddElementsToSet(IList<ICoreOlapElement> dataSourceAxis, int startIndex, IMdxSet mdxSet)
        {
            // A null list leaves the set unchanged, which is what happens whenever SourceAxis is
            // null.
            if (dataSourceAxis == null) { return; }
            _hierarchyLevelsCollection.Clear();
            // Example: [hierarchy H with an All member, levels L1 and L2 of hierarchy G, measure
            // list {M1, M2}] from index 0 gives H's default member, one collection {L1 members, L2
            // members} and one collection {M1, M2}.
            for (int axisIndex = startIndex; axisIndex < dataSourceAxis.Count; axisIndex++)
            {
                var element = dataSourceAxis[axisIndex];
                var hierarchy = element as Hierarchy;
                if (hierarchy != null)
                {
                    // Without an All member, the hierarchy enters as the members of the first
                    // Level the data source returns for it; with one, as its default member.
                    if (hierarchy.AllMember == null)
                    {
                        var firstLevel = (Level)XmlaDataSource.GetCoreElements(e => ((Level)e).HierarchyUniqueName == hierarchy.UniqueName, typeof(Level)).ToList()[0];
                        mdxSet.AddElement(new MdxLevelMembersElement(firstLevel.UniqueName, firstLevel.UniqueName, 0));
                    }
                    else
                    {
                        mdxSet.AddElement(new MdxSingleElement(hierarchy.DefaultMember, hierarchy.DefaultMember, 0));
                    }
                    continue;
                }
                var level = element as Level;
                if (level != null)
                {
                    MdxElementCollectionElement levelsCollection;
                    // Levels of one hierarchy are grouped into one collection; the dictionary
                    // is cleared on each call, so every set gets its own collections.
                    if (_hierarchyLevelsCollection.TryGetValue(level.HierarchyUniqueName, out levelsCollection) == false)
                    {
                        levelsCollection = new MdxElementCollectionElement();
                        // The collection joins the set when it is created, at the first level's
                        // position, and later levels of the same hierarchy fill it in place.
                        mdxSet.AddElement(levelsCollection);
                        _hierarchyLevelsCollection.Add(level.HierarchyUniqueName, levelsCollection);
                    }
                    levelsCollection.AddElement(new MdxLevelMembersElement(level.UniqueName, level.UniqueName, level.Depth));
                    continue;
                }
                var measureList = element as MeasureList;
                if (measureList != null)
                {
                    // Each measure list becomes its own collection of measure members at depth 0.
                    MdxElementCollectionElement measuresCollection = new MdxElementCollectionElement();
                    foreach (var measure in measureList.Measures)
                    {
                        measuresCollection.AddElement(new MdxSingleElement(measure.UniqueName, measure.UniqueName, 0));
                    }
                    mdxSet.AddElement(measuresCollection);
                }
            }
        }
        
        private void AddPositionToSet(PositionItemInfo<string, object> hostPositionItemInfo, PositionItemInfo<string, object> positionItemInfo, IMdxSet set, IList<IMdxSet> sets, bool addSetIfHasChildren, bool hasChildren, bool addChildren)
        {
            // Cloning keeps the caller's set as a prefix for siblings and for the children sets
            // built below.
            var newSet = ((MdxSet)set).Clone();
            newSet.AddElement(new MdxSingleElement(positionItemInfo.Key, positionItemInfo.Key, positionItemInfo.PositionItemDepth));
            ValidateHostedItems(positionItemInfo);
            // No hosted entries, so the branch ends here: with addSetIfHasChildren true the set is
            // listed only when hasChildren is true, otherwise always. A listed set then gets the
            // source elements after this item appended.
            if (positionItemInfo.Count == 0)
            {
                if (addSetIfHasChildren)
                {
                    if (hasChildren)
                    {
                        sets.Add(newSet);
                        AddElementsToSet(this.SourceAxis, positionItemInfo.PositionItemIndex + 1, newSet);
                    }
                }
                else
                {
                    sets.Add(newSet);
                    AddElementsToSet(this.SourceAxis, positionItemInfo.PositionItemIndex + 1, newSet);
                }
            }
            else
            {
                // Hosted entries continue the branch with the same flags.
                AddRootPositionsToSet(positionItemInfo, newSet, sets, addSetIfHasChildren, hasChildren, addChildren);
            }
            // Children of an expanded item are built from the original set, without this item's
            // member, and are looked up among the host's entries.
            if (addChildren && positionItemInfo.IsExpanded)
            {
                AddChildrenPositionsToSet(positionItemInfo, sets, hostPositionItemInfo , set);
            }
        }

        private void AddChildrenPositionsToSet(PositionItemInfo<string, object> positionItemInfo, IList<IMdxSet> sets, PositionItemInfo<string, object> hostPositionItemInfo, IMdxSet setPrototype)
        {
            // Children are host entries whose ParentKey is this item's key; with none, no sets are
            // added.
            var childrenInfoItems = hostPositionItemInfo.Values.Where(pi => pi.ParentKey == positionItemInfo.Key).ToList();
            if (childrenInfoItems.Count > 0)
            {
                // Prototype plus a children element for the item; it is listed at once when
                // nothing is hosted, otherwise one set is listed per hosted entry (hasChildren
                // true) without further expansion.
                var childrenSet = ((MdxSet)setPrototype).Clone();
                childrenSet.AddElement(new MdxChildrenCollectionElement(positionItemInfo.Key, positionItemInfo.Key, positionItemInfo.PositionItemDepth, null, null));
                ValidateHostedItems(positionItemInfo);
                if (positionItemInfo.Count == 0)
                {
                    sets.Add(childrenSet);
                    AddElementsToSet(this.SourceAxis, positionItemInfo.PositionItemIndex + 1, childrenSet);
                }
                else
                {
                    AddRootPositionsToSet(positionItemInfo, childrenSet, sets, true, true, false);
                }
            }
            // Each child is also walked on its own: grandchildren of an expanded child come first,
            // then the child's hosted entries, which add sets only for their expanded members.
            foreach (var childPositionInfo in childrenInfoItems)
            {
                var newSet = ((MdxSet)setPrototype).Clone();
                newSet.AddElement(new MdxSingleElement(childPositionInfo.Key, childPositionInfo.Key, childPositionInfo.PositionItemDepth));
                ValidateHostedItems(childPositionInfo);
                if (childPositionInfo.IsExpanded)
                {
                    AddChildrenPositionsToSet(childPositionInfo, sets, hostPositionItemInfo, setPrototype);
                }
                AddRootPositionsToSet(childPositionInfo, newSet, sets, true, false, true);
            }
        }


        private void AddRootPositionsToSet(PositionItemInfo<string, object> hostPositionItemInfo, IMdxSet set, IList<IMdxSet> sets, bool addSetIfHasChildren, bool hasChildren, bool addChildren)
        {
            // Only entries at the host's minimum depth start branches; deeper entries are reached
            // as children of expanded entries through AddChildrenPositionsToSet.
            var depthInfos = hostPositionItemInfo.Values.Where(pi => pi.PositionItemDepth == hostPositionItemInfo.PositionItemDepthMin).ToList();
            if (depthInfos.Count == 0) { return; }
            foreach (var pi in depthInfos)
            {
                AddPositionToSet(hostPositionItemInfo, pi, set, sets, addSetIfHasChildren, hasChildren, addChildren);
            }
        }


    }
}
