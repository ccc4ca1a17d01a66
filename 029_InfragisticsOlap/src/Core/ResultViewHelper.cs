/*
 * Keeps the expand and collapse state of axis positions consistent across result views. A single
 * position's state is set by locating its tuple in one result and then finding the matching
 * position in a resolver by comparing member keys. Whole-tree syncing walks two position-info
 * trees side by side. Every entry point finishes pending position registration on a resolver
 * before reading its positions or info tree, because lookups rely on all positions being present.
 */
namespace Infragistics.Olap.Core
{
    using Infragistics;
    using Infragistics.Olap;
    using Infragistics.Olap.Core;
    using Infragistics.Olap.Core.Data;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    internal static class ResultViewHelper
    {
        public static void SetPositionIsExpaned(PositionInfo info, bool isExpanded, ResultView resultView)
        {
            // First throws if the named axis is absent from either result.
            Axis axis1 = GetAxis(info.AxisName, resultView.VisibleResult);
            Axis axis2 = GetAxis(info.AxisName, resultView.Result);
            // The same position is applied to the named axis in both the visible and the full
            // result. Each resolver finds its own position by member keys, so the tuple index only
            // has to be valid in the visible result.
            SetPositionIsExpaned(info, isExpanded, axis1.PositionResolver, resultView.VisibleResult);
            SetPositionIsExpaned(info, isExpanded, axis2.PositionResolver, resultView.VisibleResult);
        }

        public static void SetPositionIsExpaned(PositionInfo info, bool isExpanded, PositionResolver<string, object> positionResolver, Data.Result result)
        {
            if (positionResolver.HasUnregisterdPositions)
            {
                // Registration must finish first so that Positions and the host item info cover
                // every tuple before they are searched.
                positionResolver.CompleteRegisterPositions();
            }
            IPosition<string, object> position = GetPosition(info.AxisName, info.TupleIndex, result);
            SetPositionIsExpaned(position, info.MemberIndex, isExpanded, positionResolver);
        }

        public static void SyncPositionExpansionState(string axisName, ResultView sourceResultView, ResultView targetResultView)
        {
            // The visible results are synced first and the full results second. The two passes are
            // independent, so their order does not change the outcome.
            var axis1 = sourceResultView.VisibleResult.Axes.Where(ax => ax.Name == axisName).First();
            var axis2 = targetResultView.VisibleResult.Axes.Where(ax => ax.Name == axisName).First();
            SetExpansionStates(axis1.PositionResolver, axis2.PositionResolver);

            axis1 = sourceResultView.Result.Axes.Where(ax => ax.Name == axisName).First();
            axis2 = targetResultView.Result.Axes.Where(ax => ax.Name == axisName).First();
            SetExpansionStates(axis1.PositionResolver, axis2.PositionResolver);
        }

        public static void SetExpansionStates(PositionResolver<string, object> source, PositionResolver<string, object> target)
        {
            if (source.HasUnregisterdPositions)
            {
                source.CompleteRegisterPositions();
            }
            if (target.HasUnregisterdPositions)
            {
                target.CompleteRegisterPositions();
            }

            var sourceDict = source.RootPositionInfo;
            var targetDict = target.RootPositionInfo;
            SetExpansionStates(sourceDict, targetDict);
        }

        private static Axis GetAxis(string axisName, Data.Result result)
        {
            return result.Axes.Where(a => a.Name == axisName).First();
        }

        private static void SetExpansionStates(PositionItemInfo<string, object> source, PositionItemInfo<string, object> target)
        {
            // Walks the source tree by key. Keys missing from the target are skipped.
            foreach (var item in source)
            {
                var sourceItem = item.Value;
                PositionItemInfo<string, object> targetItem;
                if (target.TryGetValue(item.Key, out targetItem))
                {
                    // Only collapsing is copied: a collapsed source collapses the target, while an
                    // expanded source leaves the target as it is.
                    if (!sourceItem.IsExpanded)
                        targetItem.IsExpanded = false;

                    // Recursion stops where the target has no children, even if the source does.
                    if (targetItem.Count > 0)
                        SetExpansionStates(sourceItem, targetItem);
                }
            }
        }

        private static void SetPositionIsExpaned(IPosition<string, object> position, int memberIndex, bool isExpanded, PositionResolver<string, object> positionResolver)
        {
            IPostionComparer comparer = new IPostionComparer();
            // Matches on the ordered member keys instead of the object, so a position taken from
            // another result can be found here. First throws if no position matches.
            IPosition<string, object> _position = positionResolver.Positions.Where(p => comparer.Equals(position, p)).First();
            PositionItemInfo<string, object> memberInfo = positionResolver.GetHostPositionItemInfo(_position, memberIndex);
            // The entry changed is the one for the member at memberIndex, looked up by that
            // member's key in its host item info.
            memberInfo[_position[memberIndex].Key].IsExpanded = isExpanded;
        }

        private static IPosition<string, object> GetPosition(string axisName, int tupleIndex, Data.Result result)
        {
            Axis axis = GetAxis(axisName, result);
            if (axis.PositionResolver.HasUnregisterdPositions)
            {
                axis.PositionResolver.CompleteRegisterPositions();
            }
            // tupleIndex must be within Positions, or the indexer throws.
            return axis.PositionResolver.Positions[tupleIndex];
        }
    }

    internal class IPostionComparer : IEqualityComparer<IPosition<string, object>>
    {
        public bool Equals(IPosition<string, object> x, IPosition<string, object> y)
        {
            var itemsX = x.GetItems().ToList();
            var itemsY = y.GetItems().ToList();
            if (itemsX.Count != itemsY.Count)
                return false;

            for (var i = 0; i < itemsX.Count; i++)
            {
                // Keys are compared in order, so positions holding the same members in a different
                // order are not equal.
                if (itemsX[i].Key != itemsY[i].Key)
                    return false;
            }
            return true;
        }

        public int GetHashCode(IPosition<string, object> obj)
        {
            var items = obj.GetItems().ToList();
            var hashCode = 17;
            foreach (var item in items)
            {
                // XOR ignores order, so (A,B) and (B,A) hash alike. That stays consistent with
                // Equals, because equal key lists always give equal hashes. Null keys add 0.
                hashCode ^= item.Key != null ? item.Key.GetHashCode() : 0;
            }
            return hashCode;
        }
    }
}
