/*
 * Keeps the calculation network: a linked list of references ordered by finish time, in which
 * predecessors come before their successors except inside circular groups, and hands out dirty
 * references in that order for evaluation. Adding or removing a formula only flags the graph.
 * Verify, DirtyAllFormulas and IsReferenced then rebuild the whole list from the formula targets.
 * The rebuild uses a two-pass depth-first search that assigns finish times and records strongly
 * connected components as circularities. Dependencies found during evaluation are patched in place
 * by moving the affected references and adjusting their times, and the running
 * EvaluationEnumerator is first stepped back off any reference being moved. Cell-to-region edges
 * are not stored; regions in the network are indexed per worksheet, and a cell's successors are
 * resolved by looking up the regions that contain it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class DependencyGraph
    {
        #region Constructor

        public DependencyGraph(ExcelCalcEngine calcEngine)
        {
            _calcEngine = calcEngine;

            _allReferencesWithFormulas = new HashSet<RefBase>();
            _allReferences = new CalculationNetworkLinkedList();

            _regionsInGraph = new Dictionary<Worksheet, RegionLookupTable<RegionCalcReferenceBase>>();

            _stronglyConnectedComponents = new List<StronglyConnectedComponent>();
            _volatileReferences = new HashSet<RefBase>();

            // Bound per instance because successor resolution reads this graph's region tables;
            // the predecessor delegate and the edge callback need no instance state and are
            // static.
            DFSGetSuccessors = GetSuccessorsResolved;
        } 

        #endregion // Constructor
        
        #region Member Variables

        /// <summary>
        /// Returned for cells with no worksheet, or with no regions indexed on their worksheet.
        /// </summary>
        private static readonly RegionLookupTable<RegionCalcReferenceBase>.Result _emptyRegion = RegionLookupTable<RegionCalcReferenceBase>.Result.Empty;

        /// <summary>
        /// Used in the first, predecessor-following pass when successor lists must be filled, so
        /// each predecessor edge found is mirrored as a successor edge.
        /// </summary>
        private static readonly Action<RefBase, RefBase> DFSAddSuccessorCallback = new Action<RefBase, RefBase>(AddSuccessorResolved);
        private static readonly Func<RefBase, IEnumerable<IExcelCalcReference>> DFSGetPredecessors = r => r.Predecessors;
        /// <summary>
        /// Descending gaps ending in 1, so the last pass is a plain insertion sort and the result
        /// is fully ordered whatever the earlier gaps did.
        /// </summary>
        private static readonly int[] ShellSortGaps = new[] { 701, 301, 132, 57, 23, 10, 4, 1 };
        /// <summary>
        /// Spacing left between finish times when references are placed next to existing ones; a
        /// gap of 2 leaves room for a later +1 step in EnsureFinishTimesDontOverlap without
        /// reaching the neighbour.
        /// </summary>
        private const int SafeFinishTimeGap = 2;

        /// <summary>
        /// Every reference in the calculation network, linked in ascending CalcNetworkFinishTime
        /// order; evaluation walks it from front to back.
        /// </summary>
        private readonly CalculationNetworkLinkedList _allReferences;
        private readonly ExcelCalcEngine _calcEngine;
        /// <summary>
        /// Set while an evaluation runs, so AddDynamicDependency can step it back before pulling
        /// references out of the list; its Dispose clears this field.
        /// </summary>
        private EvaluationEnumerator _currentEvaluationEnumerator;
        /// <summary>
        /// Set by AddFormula and RemoveFormula; the next verification rebuilds the whole network
        /// from _allReferencesWithFormulas.
        /// </summary>
        private bool _isGraphDirty;

        /// <summary>
        /// Targets of every added formula. These seed a full rebuild, and the predecessors reached
        /// from them join the network through the search.
        /// </summary>
        private readonly HashSet<RefBase> _allReferencesWithFormulas;

        /// <summary>
        /// Regions in the network, indexed per worksheet, used to find the regions containing a
        /// given cell because cell-to-region successor edges are not stored.
        /// </summary>
        private readonly Dictionary<Worksheet, RegionLookupTable<RegionCalcReferenceBase>> _regionsInGraph;

        /// <summary>
        /// Pending request set by DirtyVolatileFormulasDelayed and acted on by Verify.
        /// </summary>
        private bool _shouldDirtyVolatileFormulas;
        /// <summary>
        /// Groups found to be circular while the network was built; cleared on a rebuild and pruned
        /// when their references leave the network.
        /// </summary>
        private readonly List<StronglyConnectedComponent> _stronglyConnectedComponents;
        /// <summary>
        /// Targets of formulas with HasAlwaysDirty; DirtyVolatileFormulas dirties them and their
        /// successors.
        /// </summary>
        private readonly HashSet<RefBase> _volatileReferences;

        /// <summary>
        /// True once OnCachedValueLoaded has flagged at least one reference;
        /// DirtyVolatileFormulasDelayed runs its clearing loop only while it is true.
        /// </summary>
        private bool _hasIgnoreNextCalculatedValueItems;

        private readonly Func<RefBase, IEnumerable<RefBase>> DFSGetSuccessors;

        #endregion // Member Variables

        #region Public Interface
        /// <summary>
        /// Records an edge found during calculation and repairs the order in place instead of
        /// rebuilding. If the predecessor already finishes before the successor, or both lie in one
        /// circular group, the list stays valid. Otherwise the successor and everything downstream
        /// of it are pulled out and placed after the rest of the list.
        /// </summary>
        public void AddDynamicDependency(RefBase predecessor, RefBase successor)
        {
            AddSuccessorResolved(predecessor, successor);

            // Forced, so the predecessor joins the network even when no stored successor edge was
            // recorded, as happens for a cell feeding a region.
            if (predecessor.IsInCalcNetwork == false)
                TryInsertNewPredecessor(predecessor, successor, true);

            // Example: a predecessor at 5 and a successor at 9 need no move, while a predecessor
            // at 9 and a successor at 5 send the successor and its downstream references to the
            // end. Returning here also skips marking the successor dirty.
            if (predecessor.CalcNetworkFinishTime < successor.CalcNetworkFinishTime || AreInSameStronglyConnectedComponent(predecessor, successor))
                return;

            // Includes the successor itself; this set is what gets moved.
            var referencesToDirty = GatherSuccessors(successor);

            
            // Runs before the removals below, so it walks the links as they stand and leaves the
            // enumerator on a reference that stays in the list.
            if (_currentEvaluationEnumerator != null)
                _currentEvaluationEnumerator.MoveBack(referencesToDirty);

            foreach (RefBase reference in referencesToDirty)
            {
                // Reset so the network-building searches treat these references as new.
                reference.CalcNetworkSortState = NodeState.NotVisited;
                _allReferences.Remove(reference);
            }

            // The predecessor is downstream of the successor, so the new edge closes a cycle. The
            // moved set is re-added through the full search so that the circular group is detected
            // and recorded.
            if (referencesToDirty.Contains(predecessor))
            {
                CleanupStronglyConnectedComponents();

                // New times start past the current last reference, so the moved set sorts after
                // everything still in the list.
                var suggestedStartTime = 0;
                if (_allReferences.LastReference != null)
                    suggestedStartTime = _allReferences.LastReference.CalcNetworkFinishTime + SafeFinishTimeGap;

                // wereReferencesAlreadyInNetwork is true: successor edges already exist and
                // regions are already indexed, so neither step is repeated.
                AddReferencesToNetwork(referencesToDirty, null, true, suggestedStartTime);
            }
            else
            {
                // No cycle is formed: the moved references keep their old relative order, which
                // was already valid among themselves, and are appended to the end.
                var orderedReferencesToDirty = new List<RefBase>(referencesToDirty);
                orderedReferencesToDirty.Sort(FinishTimeSorter.Instance);

                foreach (RefBase reference in orderedReferencesToDirty)
                    _allReferences.AddToEnd(reference);

                // The old times can be at or below the new neighbours' times, so times are pushed
                // up from the first appended reference onward.
                EnsureFinishTimesDontOverlap(orderedReferencesToDirty[0]);
            }

            // Only the successor is flagged here; this call does not dirty its downstream
            // references.
            successor.IsDirty = true;
        }

        /// <summary>
        /// Only registers the formula target and flags the graph; the network is rebuilt lazily on
        /// the next verification.
        /// </summary>
        public void AddFormula(SingleTargetFormula formula)
        {
            DirtyGraph();

            RefBase cellReference = formula.TargetReference;

            // Named references never get the new-formula flag, so a rebuild does not dirty them on
            // that account.
            if (cellReference is NamedCalcReferenceBase == false)
                cellReference.HasNewFormulaToBeCalculated = true;

            _allReferencesWithFormulas.Add(cellReference);

            if (formula.HasAlwaysDirty)
                _volatileReferences.Add(cellReference);
        }

        /// <summary>
        /// Inserts the reference only if something already resolves as its successor; otherwise
        /// nothing changes.
        /// </summary>
        public void AddIfReferenced(RefBase reference)
        {
            TryInsertNewPredecessor(reference, null, false);
        }

        /// <summary>
        /// Rebuilds a stale network first, then marks every formula target dirty directly, without
        /// walking successors and without touching a pending volatile request.
        /// </summary>
        public void DirtyAllFormulas()
        {
            VerifyWithoutUpdatingPendingVolatileFormulas();

            foreach (var reference in _allReferencesWithFormulas)
                reference.IsDirty = true;
        }

        /// <summary>
        /// Breadth-first walk over resolved successors, so a change to a cell also reaches the
        /// regions that contain it. A reference that is already dirty is neither re-marked nor
        /// expanded, which ends the walk on cycles of network references. References outside the
        /// network are not marked, but their successors are still visited.
        /// </summary>
        public void DirtyReference(RefBase reference)
        {
            var referencesToDirty = new Queue<RefBase>();
            referencesToDirty.Enqueue(reference);
            while (referencesToDirty.Count != 0)
            {
                var referenceToDirty = referencesToDirty.Dequeue();
                if (referenceToDirty.IsDirty)
                    continue;

                if (referenceToDirty.IsInCalcNetwork)
                    DirtySingleReference(referenceToDirty);

                var successorsResolved = GetSuccessorsResolved(referenceToDirty);
                foreach (RefBase successor in successorsResolved)
                {
                    if (successor.IsDirty == false)
                        referencesToDirty.Enqueue(successor);
                }
            }
        }

        /// <summary>
        /// Dirties each volatile formula target and each member of every recorded circular group,
        /// together with their successors, then clears the pending request.
        /// </summary>
        public void DirtyVolatileFormulas()
        {
            foreach (var volatileReference in _volatileReferences)
                DirtyReference(volatileReference);

            foreach (var stronglyConnectedComponent in  _stronglyConnectedComponents)
                stronglyConnectedComponent.DirtyComponent(this);

            _shouldDirtyVolatileFormulas = false;
        }

        /// <summary>
        /// Returns whether a request was already pending and leaves one pending either way. The
        /// first call after DirtyVolatileFormulas returns false, and later calls return true until
        /// Verify or DirtyVolatileFormulas clears the request.
        /// </summary>
        public bool DirtyVolatileFormulasDelayed(bool clearIgnoreNextCalculatedValue)
        {
            // Clears IgnoreNextCalculatedValue on every formula target, but only after
            // OnCachedValueLoaded has set it on at least one.
            if (clearIgnoreNextCalculatedValue && _hasIgnoreNextCalculatedValueItems)
            {
                _hasIgnoreNextCalculatedValueItems = false;
                foreach (RefBase reference in _allReferencesWithFormulas)
                    reference.IgnoreNextCalculatedValue = false;
            }

            bool shouldDirty = _shouldDirtyVolatileFormulas;

            _shouldDirtyVolatileFormulas = true;
            
            return shouldDirty;
        }

        /// <summary>
        /// Registers the enumerator so that dynamic dependencies found mid-evaluation can adjust
        /// its position; disposing it unregisters it. A second call replaces the registered
        /// enumerator.
        /// </summary>
        public IEnumerator<RefBase> InitializeEvaluation()
        {
            _currentEvaluationEnumerator = new EvaluationEnumerator(this);
            return _currentEvaluationEnumerator;
        }

        /// <summary>
        /// Rebuilds a stale network without acting on a pending volatile request, then reports
        /// whether the reference has successors, counting the regions in the network that contain a
        /// cell.
        /// </summary>
        public bool IsReferenced(RefBase reference)
        {
            VerifyWithoutUpdatingPendingVolatileFormulas();

            return HasSuccessorsResolved(reference);
        }

        /// <summary>
        /// Decides whether a loaded cached value can stand. Nothing happens when there is no
        /// formula, or when it is dirty on load or carries a hyperlink. A formula that may use
        /// dynamic references keeps its new-formula flag, so the rebuild still dirties it, and is
        /// marked IgnoreNextCalculatedValue. For any other formula, clearing the flag stops the
        /// rebuild from dirtying this reference.
        /// </summary>
        public void OnCachedValueLoaded(CellCalcReference calcReference)
        {
            SingleTargetFormula formula = calcReference.Formula;

            if (formula == null || formula.IsDirtyOnLoad || formula.HasHyperlink)
                return;

            if (formula.MayUseDynamicReferences)
            {
                _hasIgnoreNextCalculatedValueItems = true;
                calcReference.IgnoreNextCalculatedValue = true;
            }
            else
                calcReference.HasNewFormulaToBeCalculated = false;
        }

        /// <summary>
        /// Removes an edge found earlier. If both ends were in one circular group, the stretch of
        /// the list spanning that group is re-sorted, which may split it. A predecessor left with
        /// no successors and no predecessors is dropped from the network.
        /// </summary>
        public void RemoveDynamicDependency(RefBase predecessor, RefBase successor)
        {
            predecessor.RemoveSuccessor(successor);

            StronglyConnectedComponent stronglyConnectedComponent;
            // A reference paired with itself reports true with a null component, so a self-edge
            // triggers no re-sort.
            if (AreInSameStronglyConnectedComponent(predecessor, successor, out stronglyConnectedComponent) && stronglyConnectedComponent != null)
            {
                // The segment runs from the start of the group at whichever end comes first in the
                // list to the end of the group at the other end.
                var isPredecessorFirst = predecessor.CalcNetworkFinishTime < successor.CalcNetworkFinishTime;
                RefBase segmentStart = stronglyConnectedComponent.GetStartOfComponent(isPredecessorFirst ? predecessor : successor);
                RefBase segmentEnd = stronglyConnectedComponent.GetEndOfComponent(isPredecessorFirst ? successor : predecessor);
                ResortSegment(segmentStart, segmentEnd);
            }

            if (HasSuccessorsResolved(predecessor) == false && predecessor.Predecessors.Any() == false)
            {
                _allReferences.Remove(predecessor);
                predecessor.ResetCalcNetworkInfo();
            }
        }

        /// <summary>
        /// Flags a rebuild, then dirties the target and its successors while the old edges are
        /// still in place, and finally drops the target from the formula and volatile sets.
        /// </summary>
        public void RemoveFormula(SingleTargetFormula formula)
        {
            DirtyGraph();

            RefBase cellReference = formula.TargetReference;
            cellReference.HasNewFormulaToBeCalculated = false;
            DirtyReference(cellReference);
            _allReferencesWithFormulas.Remove(cellReference);
            _volatileReferences.Remove(cellReference);
        }

        /// <summary>
        /// Rebuilds a stale network, then acts on a pending volatile request;
        /// DirtyVolatileFormulasDelayed only records such requests.
        /// </summary>
        public void Verify()
        {
            VerifyWithoutUpdatingPendingVolatileFormulas();
            if (_shouldDirtyVolatileFormulas)
                DirtyVolatileFormulas();
        } 
        #endregion // Public Interface

        #region Private Methods
        /// <summary>
        /// Full rebuild after a formula was added or removed. Dirty flags are read from the list
        /// before it is reset, and afterwards only the captured references that rejoined the
        /// network are marked dirty again.
        /// </summary>
        private void VerifyWithoutUpdatingPendingVolatileFormulas()
        {
            if (_isGraphDirty == false)
                return;

            HashSet<RefBase> dirtyReferences = GetDirtyReferences();

            _allReferences.Reset();
            _regionsInGraph.Clear();
            _stronglyConnectedComponents.Clear();

            const int suggestedStartTime = 0;
            // Only formula targets seed the rebuild; their predecessors join through the
            // predecessor search.
            AddReferencesToNetwork(_allReferencesWithFormulas, null, false, suggestedStartTime);

            foreach (RefBase reference in dirtyReferences)
            {
                if (reference.IsInCalcNetwork)
                    reference.IsDirty = true;
            }

            foreach (RefBase reference in _allReferencesWithFormulas)
            {
                // Formula is now new value in network, cached value needs to be recalculated
                if (reference.HasNewFormulaToBeCalculated)
                {
                    // DirtyReference also dirties every downstream reference, since those now
                    // depend on the new formula's result.
                    DirtyReference(reference);
                    reference.HasNewFormulaToBeCalculated = false;
                }
            }

            _isGraphDirty = false;
        }

        #region Sorting References In Time
        /// <summary>
        /// Inserts references not yet in the network, plus any out-of-network references reachable
        /// from them, before referenceAfterAddedReferences (null means the end). Pass one follows
        /// predecessors and records finish order. Pass two goes through that order in reverse,
        /// follows successors and counts time down, so each of its searches yields one strongly
        /// connected component, placed before the ones found earlier. Example from 0, B depending
        /// on A: pass one gives A 3 and B 4, pass two gives B 3 and A 1, so the list reads A, B.
        /// </summary>
        public void AddReferencesToNetwork(IEnumerable<RefBase> references, RefBase referenceAfterAddedReferences, bool wereReferencesAlreadyInNetwork, int suggestedStartTime)
        {
            var referencesInDFSOrder = new List<RefBase>();

            int time = suggestedStartTime;
            // Successor lists are filled only for new references; re-sorted references already
            // have theirs.
            bool populateSuccessors = !wereReferencesAlreadyInNetwork;
            foreach (RefBase reference in references)
            {
                // A reference already reached by an earlier search in this loop is skipped, so
                // each reference is recorded once.
                if (reference.CalcNetworkSortState == NodeState.NotVisited)
                    DepthFirstSearchPredecessorsOutOfNetwork(reference, populateSuccessors, ref time, referencesInDFSOrder);
            }

            // Once in a topological ordering, all predecessors have already been added
            // to the successor lists
            foreach (RefBase reference in referencesInDFSOrder)
            {
                // States are reset so the second pass can use them for its own visiting marks.
                reference.CalcNetworkSortState = NodeState.NotVisited;

                // If the references were already in the graph, the predecessor did not change, and so regions don't need to be added
                if (wereReferencesAlreadyInNetwork)
                    continue;

                // Regions are indexed before the second pass, because that pass finds a cell's
                // successors by looking up the regions that contain it.
                var regionReference = reference as RegionCalcReferenceBase;
                if (regionReference != null)
                    OnRegionAddedToNetwork(regionReference);
            }

            // Kept because the loop below reassigns referenceAfterAddedReferences; both ends of
            // the inserted block are checked for overlapping times at the end.
            RefBase currentAfterReference = referenceAfterAddedReferences;
            var referencesInDFSReverseOrder = new List<RefBase>();
            for (int i = referencesInDFSOrder.Count - 1; i >= 0; i--)
            {
                RefBase reference = referencesInDFSOrder[i];
                // Already placed as part of a component found by an earlier search in this loop.
                if (reference.IsInCalcNetwork)
                    continue;

                bool isCircularity;
                DepthFirstSearchSuccessorsOutOfNetwork(reference, ref time, out isCircularity, referencesInDFSReverseOrder);

                // Inside a component the references are reordered by sheet, row and column, while
                // the finish times stay in their list slots.
                if (referencesInDFSReverseOrder.Count != 1)
                    SortStronglyConnectedComponent(referencesInDFSReverseOrder);
                // isCircularity is set when the search meets a reference still being visited, so a
                // lone reference that lists itself as a successor is recorded as circular too.
                if (isCircularity)
                    _stronglyConnectedComponents.Add(new StronglyConnectedComponent(referencesInDFSReverseOrder));

                // Stays true only when every member is a NamedCalcReference.
                bool isNamedReferencesOnly = true;
                for (int j = referencesInDFSReverseOrder.Count - 1; j >= 0; j--)
                {
                    RefBase newReference = referencesInDFSReverseOrder[j];
                    if (newReference is NamedCalcReference == false)
                        isNamedReferencesOnly = false;
                }


                // Walking from the highest time down and inserting each reference before the
                // previous one leaves the component in ascending time order.
                for (int j = referencesInDFSReverseOrder.Count - 1; j >= 0; j--)
                {
                    RefBase newReference = referencesInDFSReverseOrder[j];
                    // The shared error reference receives times but is never linked into the list.
                    if (newReference == ExcelReferenceError.Instance)
                        continue;

                    // Each component lands before the one inserted just before it, which matches
                    // its lower times.
                    _allReferences.AddBefore(referenceAfterAddedReferences, newReference);
                    referenceAfterAddedReferences = newReference;

                    if (isCircularity)
                    {
                        newReference.IsInCircularity = true;
                        newReference.IsInNamedReferenceOnlyCircularity = isNamedReferencesOnly;
                    }
                }

                referencesInDFSReverseOrder.Clear();
            }

            // referenceAfterAddedReferences now points at the first inserted reference, whose time
            // may not exceed the one before it; the reference the block was inserted before may
            // likewise collide with the last inserted one.
            EnsureFinishTimesDontOverlap(referenceAfterAddedReferences);
            EnsureFinishTimesDontOverlap(currentAfterReference);
        }

        /// <summary>
        /// Edges from a cell to a region are not stored, because GetSuccessorsResolved finds them
        /// by region lookup; any other edge is passed to AddSuccessor on the predecessor.
        /// </summary>
        private static void AddSuccessorResolved(RefBase predecessor, RefBase successor)
        {
            if (!(predecessor is CellCalcReference && successor is RegionCalcReferenceBase))
                predecessor.AddSuccessor(successor);
        }

        private bool AreInSameStronglyConnectedComponent(RefBase reference1, RefBase reference2)
        {
            StronglyConnectedComponent component;
            return AreInSameStronglyConnectedComponent(reference1, reference2, out component);
        }

        /// <summary>
        /// Both references must be flagged circular. A reference paired with itself counts as one
        /// component, with a null component returned; otherwise the first recorded component
        /// holding reference1 decides the answer.
        /// </summary>
        private bool AreInSameStronglyConnectedComponent(RefBase reference1, RefBase reference2, out StronglyConnectedComponent component)
        {
            component = null;
            if (!reference1.IsInCircularity || !reference2.IsInCircularity)
                return false;

            if (reference1 == reference2)
                return true;

            component = GetStronglyConnectedComponent(reference1);

            return component != null && component.Contains(reference2);
        }

        /// <summary>
        /// Drops components whose references have left the network; each component is judged by its
        /// first enumerated member.
        /// </summary>
        private void CleanupStronglyConnectedComponents()
        {
            for (int i = _stronglyConnectedComponents.Count - 1; i >= 0; i--)
            {
                if (!_stronglyConnectedComponents[i].IsInCalcNetwork())
                    _stronglyConnectedComponents.RemoveAt(i);
            }
        }

        /// <summary>
        /// Iterative depth-first search using explicit stacks of references and their edge
        /// enumerators, so chain depth is not limited by recursion. It ignores references already
        /// in the network, reports a circularity when an edge reaches a reference still on the
        /// stack, and appends each reference to referencesOrderedByFinishTime as it finishes.
        /// </summary>
        private void DepthFirstSearchOutOfNetwork<TRef>(RefBase reference, bool isForwardsTime, ref int time, out bool isCircularity, List<RefBase> referencesOrderedByFinishTime,
            Func<RefBase, IEnumerable<TRef>> getEdgesCallback, Action<RefBase, RefBase> onEdgeDiscoveredAction)
            where TRef : IExcelCalcReference
        {
            isCircularity = false;
            if (reference.IsInCalcNetwork)
                return;

            var visitingReferences = new Stack<RefBase>();
            var visitingReferenceEdges = new Stack<IEnumerator<TRef>>();

            StartVisitingReference(reference, isForwardsTime, ref time, getEdgesCallback, visitingReferences, visitingReferenceEdges);

            while (visitingReferences.Count != 0)
            {
                RefBase visitingReference = visitingReferences.Peek();
                IEnumerator<TRef> edgesEnumerator = visitingReferenceEdges.Peek();

                bool wasVisitingNewReference = false;
                // After a new reference is pushed, the inner loop stops and the outer loop resumes
                // on the new top; the suspended enumerator keeps its position for when its
                // reference is on top again.
                while (!wasVisitingNewReference && edgesEnumerator.MoveNext())
                {
                    var refBase = edgesEnumerator.Current as RefBase;
                    if (refBase == null)
                        continue;

                    // Called for every edge, including edges to visited or networked references,
                    // so every predecessor edge gets its successor entry.
                    if (onEdgeDiscoveredAction != null)
                        onEdgeDiscoveredAction(refBase, visitingReference);

                    switch (refBase.CalcNetworkSortState)
                    {
                        case NodeState.Visited:
                            continue;
                        case NodeState.NotVisited:
                            // References already in the network count as finished and are not
                            // re-timed.
                            if (refBase.IsInCalcNetwork)
                                continue;

                            StartVisitingReference(refBase, isForwardsTime, ref time, getEdgesCallback, visitingReferences, visitingReferenceEdges);

                            wasVisitingNewReference = true;
                            break;
                        case NodeState.Visiting:
                            // A back edge to a reference still on the stack. The break leaves only
                            // the switch, so the remaining edges are still scanned.
                            isCircularity = true;
                            break;
                    }
                }

                if (wasVisitingNewReference)
                    continue;

                referencesOrderedByFinishTime.Add(visitingReference);
                FinishVisitingReference(visitingReference, isForwardsTime, ref time, edgesEnumerator, visitingReferences, visitingReferenceEdges);
            }

            // A backward search hands out falling times, so reversing the list leaves it in
            // ascending time order.
            if (!isForwardsTime && referencesOrderedByFinishTime.Count != 1)
                referencesOrderedByFinishTime.Reverse();
        }

        /// <summary>
        /// Forward-time pass over predecessors; successor entries are added along the way only when
        /// populateSuccessors is set, and the circularity result is not used.
        /// </summary>
        private void DepthFirstSearchPredecessorsOutOfNetwork(RefBase reference, bool populateSuccessors, ref int time, List<RefBase> referencesOrderedByFinishTime)
        {
            bool isCircularity;
            DepthFirstSearchOutOfNetwork(reference, true, ref time, out isCircularity, referencesOrderedByFinishTime, DFSGetPredecessors,
                populateSuccessors ? DFSAddSuccessorCallback : null);
        }

        /// <summary>
        /// Backward-time pass over resolved successors, which for a cell include the regions that
        /// contain it.
        /// </summary>
        private void DepthFirstSearchSuccessorsOutOfNetwork(RefBase reference, ref int time, out bool isCircularity, List<RefBase> referencesOrderedByFinishTime)
        {
            DepthFirstSearchOutOfNetwork(reference, false, ref time, out isCircularity, referencesOrderedByFinishTime, DFSGetSuccessors, null);
        }

        private void DirtyGraph()
        {
            _isGraphDirty = true;
        }

        /// <summary>
        /// Marks one reference dirty. Unless data tables are being evaluated, a cell for which its
        /// row returns a data table at its column also makes the engine report that table as
        /// modified.
        /// </summary>
        private void DirtySingleReference(RefBase reference)
        {
            if (reference.IsDirty)
                return;

            reference.IsDirty = true;

            if (!_calcEngine.IsEvaluatingDataTables)
            {
                var cellRef = reference as CellCalcReference;
                if (cellRef != null)
                {
                    WorksheetDataTable dataTable = cellRef.Row.GetDataTableFromExternalCellInternal(cellRef.ColumnIndex);
                    if (dataTable != null)
                        _calcEngine.NotifyDataTableModified(dataTable);
                }
            }
        }

        /// <summary>
        /// Walks forward from the given reference, raising each time that does not exceed the one
        /// before it, until times increase again. The +1 step is used when it stays below the next
        /// reference; otherwise +2 is used and the next reference is checked in turn. Example: 5,
        /// 5, 6 with nothing after moves the middle to 7 and the last to 9; 5, 5, 10 moves only the
        /// middle, to 6.
        /// </summary>
        private static void EnsureFinishTimesDontOverlap(RefBase referencePotentallyOverlappingPrevious)
        {
            if (referencePotentallyOverlappingPrevious == null)
                return;

            RefBase currentReference = referencePotentallyOverlappingPrevious.PreviousReferenceInCalcNetwork;
            if (currentReference == null)
                return;

            while (referencePotentallyOverlappingPrevious != null && referencePotentallyOverlappingPrevious.CalcNetworkFinishTime <= currentReference.CalcNetworkFinishTime)
            {
                RefBase nextReference = referencePotentallyOverlappingPrevious.NextReferenceInCalcNetwork;
                var proposedTime = currentReference.CalcNetworkFinishTime + 1;
                if (nextReference != null && proposedTime < nextReference.CalcNetworkFinishTime)
                    referencePotentallyOverlappingPrevious.CalcNetworkFinishTime = proposedTime;
                else
                    referencePotentallyOverlappingPrevious.CalcNetworkFinishTime = currentReference.CalcNetworkFinishTime + SafeFinishTimeGap;

                currentReference = referencePotentallyOverlappingPrevious;
                referencePotentallyOverlappingPrevious = referencePotentallyOverlappingPrevious.NextReferenceInCalcNetwork;
            }
        }

        /// <summary>
        /// Disposes the edge enumerator, which for a SuccessorsResolvedEnumerable disposes its
        /// region lookup result, then stamps the finish time: pre-increment going forward,
        /// post-decrement going backward, so each reference uses two time steps per pass.
        /// </summary>
        private static void FinishVisitingReference<TRef>(RefBase visitingReference, bool isForwardsTime, ref int time, IEnumerator<TRef> edgesEnumerator, Stack<RefBase> visitingReferences, Stack<IEnumerator<TRef>> visitingReferenceEdges)
                where TRef : IExcelCalcReference
        {
            edgesEnumerator.Dispose();

            if (isForwardsTime)
                visitingReference.CalcNetworkFinishTime = ++time;
            else
                visitingReference.CalcNetworkFinishTime = time--;
            visitingReference.CalcNetworkSortState = NodeState.Visited;
            visitingReferences.Pop();
            visitingReferenceEdges.Pop();
        }

        /// <summary>
        /// Breadth-first collection of the reference and everything upstream of it through
        /// Predecessors, each once; entries that are not RefBase are skipped.
        /// </summary>
        private HashSet<RefBase> GatherPredecessors(RefBase predecessor)
        {
            var predecessorsToAdd = new HashSet<RefBase>();
            predecessorsToAdd.Add(predecessor);

            var referencesToSearch = new Queue<RefBase>();
            referencesToSearch.Enqueue(predecessor);
            while (referencesToSearch.Count != 0)
            {
                var referenceToSearch = referencesToSearch.Dequeue();
                foreach (IExcelCalcReference potentialPredecessor in referenceToSearch.Predecessors)
                {
                    var refBase = potentialPredecessor as RefBase;
                    if (refBase == null)
                        continue;

                    if (predecessorsToAdd.Add(refBase))
                    {
                        referencesToSearch.Enqueue(refBase);
                    }
                }
            }
            return predecessorsToAdd;
        }

        /// <summary>
        /// Breadth-first collection of the reference and everything downstream of it through
        /// resolved successors, each once, so cycles end the search.
        /// </summary>
        private HashSet<RefBase> GatherSuccessors(RefBase successor)
        {
            var successorsToAdd = new HashSet<RefBase>();
            successorsToAdd.Add(successor);

            var referencesToSearch = new Queue<RefBase>();
            referencesToSearch.Enqueue(successor);

            while (referencesToSearch.Count != 0)
            {
                var referenceToSearch = referencesToSearch.Dequeue();
                IEnumerable<RefBase> successorsResolved = GetSuccessorsResolved(referenceToSearch);
                foreach (RefBase potentialSuccessor in successorsResolved)
                {
                    if (successorsToAdd.Add(potentialSuccessor))
                        referencesToSearch.Enqueue(potentialSuccessor);
                }
            }

            return successorsToAdd;
        }

        /// <summary>
        /// Read before a rebuild resets the list.
        /// </summary>
        private HashSet<RefBase> GetDirtyReferences()
        {
            var returnValue = new HashSet<RefBase>();

            for (RefBase reference = _allReferences.FirstReference; reference != null; reference = reference.NextReferenceInCalcNetwork)
            {
                if (reference.IsDirty)
                    returnValue.Add(reference);
            }

            return returnValue;
        }

        private RegionLookupTable<RegionCalcReferenceBase>.Result GetRegionsInGraphContainingCell(CellCalcReference cellReference)
        {
            RegionLookupTable<RegionCalcReferenceBase> regions;
            if (cellReference.Worksheet == null || !_regionsInGraph.TryGetValue(cellReference.Worksheet, out regions))
                return _emptyRegion;

            return regions.GetItemsContainingCell(cellReference.Row.Index, cellReference.ColumnIndex);
        }

        private StronglyConnectedComponent GetStronglyConnectedComponent(RefBase reference)
        {
            foreach (StronglyConnectedComponent stronglyConnectedComponent in _stronglyConnectedComponents)
            {
                if (stronglyConnectedComponent.Contains(reference))
                    return stronglyConnectedComponent;
            }

            return null;
        }

        /// <summary>
        /// A cell's successors are its stored successors followed by the regions in the network
        /// that contain it. When no region contains the cell, the lookup result is disposed here
        /// and the stored successors are returned as they are; otherwise the returned enumerable
        /// disposes the lookup result when its enumerator is disposed.
        /// </summary>
        private IEnumerable<RefBase> GetSuccessorsResolved(RefBase reference)
        {
            IEnumerable<RefBase> returnValue = reference.GetSuccessors();

            var cellReference = reference as CellCalcReference;
            if (cellReference == null)
                return returnValue;

            var regionsContainingCell = GetRegionsInGraphContainingCell(cellReference);

            if (!regionsContainingCell.HasItems)
            {
                regionsContainingCell.Dispose();
                return returnValue;
            }

            return new SuccessorsResolvedEnumerable(returnValue, regionsContainingCell);
        }

        /// <summary>
        /// Same test as GetSuccessorsResolved without enumerating: stored successors, or, for a
        /// cell, at least one containing region.
        /// </summary>
        private bool HasSuccessorsResolved(RefBase reference)
        {
            if (reference.HasSuccessors)
                return true;

            var cellReference = reference as CellCalcReference;
            if (cellReference == null)
                return false;

            using (var regionsContainingCell = GetRegionsInGraphContainingCell(cellReference))
                return regionsContainingCell.HasItems;
        }

        /// <summary>
        /// Creates the worksheet's table on first use; a region with no worksheet is not indexed,
        /// so no cell resolves to it.
        /// </summary>
        private void OnRegionAddedToNetwork(RegionCalcReferenceBase regionReference)
        {
            Worksheet worksheet = regionReference.Worksheet;
            if (worksheet == null)
                return;

            RegionLookupTable<RegionCalcReferenceBase> regionsOnWorksheet;
            if (!_regionsInGraph.TryGetValue(worksheet, out regionsOnWorksheet))
            {
                regionsOnWorksheet = new RegionLookupTable<RegionCalcReferenceBase>(worksheet);
                _regionsInGraph[worksheet] = regionsOnWorksheet;
            }

            regionsOnWorksheet.Add(regionReference.Region, regionReference);
        }
        #endregion // Sorting Refs

        #region Weird resorting nonsense to deal with circularities

        /// <summary>
        /// Pulls the segment out and re-adds it at the same place through the full search, so
        /// components are found afresh after an edge inside a circular group was removed. The start
        /// time is segmentStart's old time minus 1; in the simple case a lone reference at 10
        /// restarts at 9, reaches 11 going forward and gets 10 again going backward.
        /// </summary>
        private void ResortSegment(RefBase segmentStart, RefBase segmentEnd)
        {
            RefBase referenceAfterAddedReferences = segmentEnd.NextReferenceInCalcNetwork;
            var suggestedStartTime = segmentStart.CalcNetworkFinishTime;

            var referencesToResort = new List<RefBase>();
            RefBase nextReference;
            // The next link is taken before Remove runs, so the walk does not depend on what
            // removal leaves in that link.
            for (RefBase reference = segmentStart; reference != referenceAfterAddedReferences; reference = nextReference)
            {
                nextReference = reference.NextReferenceInCalcNetwork;
                reference.CalcNetworkSortState = NodeState.NotVisited;
                _allReferences.Remove(reference);
                referencesToResort.Add(reference);
            }

            // Components whose members were just removed are dropped before the re-add records new
            // ones.
            CleanupStronglyConnectedComponents();

            int fakeStartTime = suggestedStartTime - SafeFinishTimeGap + 1;
            AddReferencesToNetwork(referencesToResort, referenceAfterAddedReferences, true, fakeStartTime);
        }

        /// <summary>
        /// Shell sort that moves references while carrying finish times the other way, so the times
        /// stay in the same list slots as the references are reordered by the comparer. Example: [x
        /// at 3, y at 5], with y ordered first, becomes [y at 3, x at 5].
        /// </summary>
        private void ShellSortReferences(List<RefBase> referencesInComponent, IComparer<RefBase> comparer)
        {
            foreach (int gap in ShellSortGaps)
            {
                for (int i = gap; i < referencesInComponent.Count; i++)
                {
                    var insertedValue = referencesInComponent[i];
                    var insertedValueTime = insertedValue.CalcNetworkFinishTime;
                    int j;
                    for (j = i; j >= gap && comparer.Compare(referencesInComponent[j - gap], insertedValue) > 0; j -= gap)
                    {
                        var exchangedValue = referencesInComponent[j - gap];
                        int exchangedValueTime = exchangedValue.CalcNetworkFinishTime;
                        exchangedValue.CalcNetworkFinishTime = insertedValueTime;
                        insertedValueTime = exchangedValueTime;
                        referencesInComponent[j] = exchangedValue;
                    }

                    insertedValue.CalcNetworkFinishTime = insertedValueTime;
                    referencesInComponent[j] = insertedValue;
                }
            }
        }

        private void SortStronglyConnectedComponent(List<RefBase> referencesInComponent)
        {
            ShellSortReferences(referencesInComponent, StronglyConnectedComponentSorter.Instance);
        }

        /// <summary>
        /// Marks the reference Visiting, moves time one step in the pass's direction and pushes the
        /// reference with a fresh enumerator over its edges.
        /// </summary>
        private static void StartVisitingReference<TRef>(RefBase reference, bool isForwardsTime, ref int time, Func<RefBase, IEnumerable<TRef>> getEdgesCallback, Stack<RefBase> visitingReferences, Stack<IEnumerator<TRef>> visitingReferenceEdges)
                    where TRef : IExcelCalcReference
        {
            reference.CalcNetworkSortState = NodeState.Visiting;
            if (isForwardsTime)
                ++time;
            else
                --time;

            visitingReferences.Push(reference);
            visitingReferenceEdges.Push(getEdgesCallback(reference).GetEnumerator());
        }

        /// <summary>
        /// Adds a reference that feeds the network, together with its out-of-network predecessors,
        /// at a point that keeps it before its successors. Unless forced, nothing happens when it
        /// has no resolved successors.
        /// </summary>
        private void TryInsertNewPredecessor(RefBase predecessor, RefBase suggestedReferenceAfterPredecessor, bool forceInsert)
        {
            if (!forceInsert && !HasSuccessorsResolved(predecessor))
                return;

            // A cell goes straight to the front, 2 below the current first time, with no search: a
            // first time of 10 gives the cell 8.
            var cellReference = predecessor as CellCalcReference;
            if (cellReference != null)
            {
                predecessor.CalcNetworkFinishTime = _allReferences.FirstReference.CalcNetworkFinishTime - SafeFinishTimeGap;
                _allReferences.AddToBeginning(predecessor);
                return;
            }

            RefBase insertAfterPredecessorThisPredecessor = null;
            HashSet<RefBase> predecessorsToAdd = GatherPredecessors(predecessor);

            // Out-of-network references are reset to NotVisited for the search. Among the
            // references already in the network, the one with the highest time is tracked, because
            // the new references must follow it.
            foreach (RefBase newPredecessor in predecessorsToAdd)
            {
                if (!newPredecessor.IsInCalcNetwork)
                {
                    newPredecessor.CalcNetworkSortState = NodeState.NotVisited;
                    continue;
                }

                if (insertAfterPredecessorThisPredecessor == null || insertAfterPredecessorThisPredecessor.CalcNetworkFinishTime < newPredecessor.CalcNetworkFinishTime)
                    insertAfterPredecessorThisPredecessor = newPredecessor;
            }

            RefBase referenceAfterAddedReferences;
            int suggestedStartTime;
            // Placement is right after the latest networked predecessor, else before the suggested
            // reference, else at the front. With no reference before that point, the start is
            // pulled back by two per gathered reference: three gathered before a first time of 10
            // start at 4 and, when all three are new, get 5, 7 and 9.
            if (insertAfterPredecessorThisPredecessor != null)
            {
                referenceAfterAddedReferences = insertAfterPredecessorThisPredecessor.NextReferenceInCalcNetwork;
                suggestedStartTime = insertAfterPredecessorThisPredecessor.CalcNetworkFinishTime + SafeFinishTimeGap;
            }
            else if (suggestedReferenceAfterPredecessor != null)
            {
                referenceAfterAddedReferences = suggestedReferenceAfterPredecessor;
                RefBase beforeSuggestedReference = suggestedReferenceAfterPredecessor.PreviousReferenceInCalcNetwork;
                if (beforeSuggestedReference != null)
                    suggestedStartTime = beforeSuggestedReference.CalcNetworkFinishTime + SafeFinishTimeGap;
                else
                    suggestedStartTime = referenceAfterAddedReferences.CalcNetworkFinishTime - (predecessorsToAdd.Count * SafeFinishTimeGap);
            }
            else
            {
                referenceAfterAddedReferences = _allReferences.FirstReference;
                suggestedStartTime = referenceAfterAddedReferences.CalcNetworkFinishTime - (predecessorsToAdd.Count * SafeFinishTimeGap);
            }

            AddReferencesToNetwork(predecessorsToAdd, referenceAfterAddedReferences, false, suggestedStartTime);
        }
        #endregion // Weird resorting nonsense to deal with circularities

        #endregion // Private Methods

        #region Public Properties
        public bool IsEmpty
        {
            get { return _allReferences.FirstReference == null; }
        } 
        #endregion

        #region Nested Classes
        #region StronglyConnectedComponents Code
        /// <summary>
        /// A recorded circular group held as a set; the start and end lookups walk list links
        /// outward from a member while the neighbour is circular and in this set.
        /// </summary>
        private class StronglyConnectedComponent
        {
            private readonly HashSet<RefBase> _references;

            public StronglyConnectedComponent(IEnumerable<RefBase> vertices)
            {
                _references = new HashSet<RefBase>(vertices);
            }

            public bool Contains(RefBase reference)
            {
                return _references.Contains(reference);
            }

            public void DirtyComponent(DependencyGraph graph)
            {
                foreach (RefBase reference in _references)
                    graph.DirtyReference(reference);
            }

            public RefBase GetStartOfComponent(RefBase referenceInComponent)
            {
                for (RefBase beforeReference = referenceInComponent.PreviousReferenceInCalcNetwork; beforeReference != null && beforeReference.IsInCircularity && Contains(beforeReference); beforeReference = referenceInComponent.PreviousReferenceInCalcNetwork)
                    referenceInComponent = beforeReference;

                return referenceInComponent;
            }

            public RefBase GetEndOfComponent(RefBase referenceInComponent)
            {
                for (RefBase afterReference = referenceInComponent.NextReferenceInCalcNetwork; afterReference != null && afterReference.IsInCircularity && Contains(afterReference); afterReference = referenceInComponent.NextReferenceInCalcNetwork)
                    referenceInComponent = afterReference;

                return referenceInComponent;
            }

            /// <summary>
            /// Judged by the first enumerated member only; an empty set counts as out of the
            /// network.
            /// </summary>
            public bool IsInCalcNetwork()
            {
                foreach (var reference in _references)
                    return reference.IsInCalcNetwork;

                return false;
            }
        }
        #endregion // StronglyConnectedComponents Code

        #region FinishTimeSorter Class
        /// <summary>
        /// Ascending CalcNetworkFinishTime, used to keep moved references in their prior relative
        /// order.
        /// </summary>
        private class FinishTimeSorter : IComparer<RefBase>
        {
            private FinishTimeSorter()
            {
            }

            int IComparer<RefBase>.Compare(RefBase x, RefBase y)
            {
                if (x.CalcNetworkFinishTime < y.CalcNetworkFinishTime)
                    return -1;
                if (x.CalcNetworkFinishTime > y.CalcNetworkFinishTime)
                    return 1;
                return 0;
            }

            public static readonly FinishTimeSorter Instance = new FinishTimeSorter();
        }
        #endregion // FinishTimeSorter Class

        #region StronglyConnectedComponentSorter Class
        private class StronglyConnectedComponentSorter : IComparer<RefBase>
        {
            private StronglyConnectedComponentSorter()
            {
            }

            /// <summary>
            /// Orders cells by worksheet index, then row, then column; any pair that includes a
            /// non-cell compares equal.
            /// </summary>
            int IComparer<RefBase>.Compare(RefBase x, RefBase y)
            {
                var c1 = x as CellCalcReference;
                var c2 = y as CellCalcReference;
                if (c1 == null || c2 == null)
                    return 0;

                int diff = c1.Worksheet.Index - c2.Worksheet.Index;
                if (diff != 0)
                    return diff;

                diff = c1.Row.Index - c2.Row.Index;
                if (diff != 0)
                    return diff;

                diff = c1.ColumnIndex - c2.ColumnIndex;
                if (diff != 0)
                    return diff;

                return 0;
            }

            public static readonly StronglyConnectedComponentSorter Instance = new StronglyConnectedComponentSorter();
        }
        #endregion // StronglyConnectedComponentSorter Class

        #region SuccessorsResolvedEnumerable Class
        /// <summary>
        /// Yields a cell's stored successors, then the regions that contain it. The first
        /// GetEnumerator call returns this object itself; later calls return a new instance over
        /// the same sources. Disposing it disposes the region lookup result.
        /// </summary>
        private class SuccessorsResolvedEnumerable : IEnumerable<RefBase>, IEnumerator<RefBase>
        {
            #region Constructor
            public SuccessorsResolvedEnumerable(IEnumerable<RefBase> successors, RegionLookupTable<RegionCalcReferenceBase>.Result regionLookupResult)
            {
                _successors = successors;
                _regionLookupResult = regionLookupResult;
            }
            #endregion // Constructor

            #region Members
            private bool _isOnRegions;

            private readonly IEnumerable<RefBase> _successors;
            private IEnumerator<RefBase> _successorsEnumerator;

            private readonly RegionLookupTable<RegionCalcReferenceBase>.Result _regionLookupResult;
            /// <summary>
            /// A struct enumerator kept in a non-readonly field, so MoveNext advances the stored
            /// copy.
            /// </summary>
            private List<RegionCalcReferenceBase>.Enumerator _regionsContainingCell;
            #endregion // Members

            #region IEnumerable Implementation
            public IEnumerator<RefBase> GetEnumerator()
            {
                if (_successorsEnumerator != null)
                    return new SuccessorsResolvedEnumerable(_successors, _regionLookupResult).GetEnumerator();

                _successorsEnumerator = _successors.GetEnumerator();
                // Left at its default when no region contains the cell; MoveNext returns false
                // before using it in that case.
                if (_regionLookupResult.HasItems)
                    _regionsContainingCell = _regionLookupResult.Items.GetEnumerator();

                return this;
            }

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return GetEnumerator();
            } 
            #endregion // IEnumerable Implementation

            #region IEnumerator Implementation
            public RefBase Current
            {
                get
                {
                    return _isOnRegions ? _regionsContainingCell.Current : _successorsEnumerator.Current;
                }
            }

            void IDisposable.Dispose()
            {
                _regionLookupResult.Dispose();
            }

            object System.Collections.IEnumerator.Current
            {
                get { return Current; }
            }

            bool System.Collections.IEnumerator.MoveNext()
            {
                if (!_isOnRegions)
                {
                    if (_successorsEnumerator.MoveNext())
                        return true;

                    // The stored successors are exhausted; regions are entered only when the
                    // lookup found some.
                    if (!_regionLookupResult.HasItems)
                        return false;

                    _isOnRegions = true;

                }

                return _regionsContainingCell.MoveNext();
            }

            void System.Collections.IEnumerator.Reset()
            {
                throw new NotSupportedException();
            } 
            #endregion // IEnumerator Implementation
        }
        #endregion // SuccessorsResolvedEnumerable Class

        /// <summary>
        /// Walks the network list and yields only dirty references, keeping a pointer to the
        /// reference after the last one yielded, so references moved or added mid-evaluation are
        /// reached from that point. A null pointer before finishing means the scan starts again at
        /// the front of the list.
        /// </summary>
        private class EvaluationEnumerator : IEnumerator<RefBase>
        {
            #region Constructor
            public EvaluationEnumerator(DependencyGraph dependencyGraph)
            {
                _dependencyGraph = dependencyGraph;
                _nextReferenceToEvaluate = _dependencyGraph._allReferences.FirstReference;
            } 
            #endregion // Constructor

            #region Members
            private RefBase _current;
            private readonly DependencyGraph _dependencyGraph;
            private bool _isFinished;
            private RefBase _nextReferenceToEvaluate;
            #endregion Members

            #region IEnumerator Implementation
            /// <summary>
            /// Unregisters from the graph, so later dynamic dependencies no longer adjust this
            /// enumerator.
            /// </summary>
            public void Dispose()
            {
                _nextReferenceToEvaluate = null;
                _dependencyGraph._currentEvaluationEnumerator = null;
            }

            public RefBase Current
            {
                get { return _current; }
            }

            object System.Collections.IEnumerator.Current
            {
                get { return Current; }
            }

            /// <summary>
            /// Once finished, it stays finished until Reset. Otherwise it scans forward from the
            /// saved position for the next dirty reference, and it finishes when none is left.
            /// </summary>
            public bool MoveNext()
            {
                if (_isFinished)
                {
                    _current = null;
                    return false;
                }

                // Null here means the list was empty at construction, Reset was called, or
                // MoveBack ran past the front, so the scan starts at the current first reference.
                if (_nextReferenceToEvaluate == null)
                    _nextReferenceToEvaluate = _dependencyGraph._allReferences.FirstReference;

                if (_nextReferenceToEvaluate == null)
                {
                    _isFinished = true;
                    _current = null;
                    return false;
                }

                RefBase reference = _nextReferenceToEvaluate;
                while (reference != null && !reference.IsDirty)
                    reference = reference.NextReferenceInCalcNetwork;

                _current = reference;

                if (_current != null)
                {
                    _nextReferenceToEvaluate = _current.NextReferenceInCalcNetwork;
                    return true;
                }

                _isFinished = true;
                _nextReferenceToEvaluate = null;
                return false;
            }

            public void Reset()
            {
                _isFinished = false;
                _nextReferenceToEvaluate = null;
            }

            #endregion // IEnumerator Implementation

            /// <summary>
            /// Steps the saved position back past references about to be removed, so the scan
            /// resumes from a reference that stays in the list, or from the front if none precedes
            /// them. Earlier references it lands on are skipped by MoveNext unless they are dirty.
            /// </summary>
            public void MoveBack(HashSet<RefBase> itemsToExclude)
            {
                while (_nextReferenceToEvaluate != null && itemsToExclude.Contains(_nextReferenceToEvaluate))
                    _nextReferenceToEvaluate = _nextReferenceToEvaluate.PreviousReferenceInCalcNetwork;
            }
        }
        #endregion // Nested Classes
    }
}
