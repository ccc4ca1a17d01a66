using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Win;

namespace Infragistics.Controls.Primitives
{
    /// <summary>
    /// Helper class for getting <see cref="TChild"/> objects associated with an <see cref="ISupportPositioning"/> element in the correct order.
    /// </summary>
    internal class PositionOrderHelper<TChild>
        where TChild : class
    {
        #region Member Variables

        private WeakList<TChild> _lastVerifiedChildren;
        private WeakList<TChild> _measureOrderChildren;
        private IList<TChild> _actualChildren;
        private Func<TChild, ISupportPositioning> _getPositionForChild;

        #endregion //Member Variables

        #region Constructor

        internal PositionOrderHelper(IList<TChild> actualChildren, Func<TChild, ISupportPositioning> getPositionForChild)
        {
            _actualChildren = actualChildren;
            _getPositionForChild = getPositionForChild;
            _lastVerifiedChildren = new WeakList<TChild>();
            _measureOrderChildren = new WeakList<TChild>();
        }


        #endregion //Constructors

        #region Methods

        #region Public Methods

        /// <summary>
        /// Gets the <see cref="TChild"/> objects based on the <see cref="ISupportPositioning"/> element.
        /// </summary>
        /// <returns>Multiple <see cref="TChild"/> objects in the correct order.</returns>
        public IEnumerable<TChild> GetOrderedItems()
        {
			// Any change in the children, by content or by order, triggers a full rebuild of the
			// ordering.
			if (!CoreUtilities.AreEqual(_lastVerifiedChildren, _actualChildren))
                BuildMeasureOrderChildren();

            return _measureOrderChildren;
        }

        #endregion //Public Methods

        #region Private Methods

        /// <summary>
        /// Ensures order of <see cref="_measureOrderChildren"/>.
        /// </summary>
        private void BuildMeasureOrderChildren()
        {
            _lastVerifiedChildren.Clear();
            _measureOrderChildren.Clear();

            // the sort is based on ISupportPositioning items
            var positionItems = new List<ISupportPositioning>();

            // create a copy of the sort layers
            var defaultPositionItems = new List<ISupportPositioning>();
            var map = new Dictionary<ISupportPositioning, TChild>();

            // build out the layers to sort and the map to go back from sorted layers to the actual layers
            foreach (var item in _actualChildren)
            {
                // Children are held weakly, so the cache does not keep removed children alive.
                _lastVerifiedChildren.Add(item);

                // get the position for child
                ISupportPositioning sortPosition = _getPositionForChild(item) ?? new EmptySortPosition();

                positionItems.Add(sortPosition);
                defaultPositionItems.Add(sortPosition);
                // Mapping goes by position object. If two children share one position object, the
                // later child overwrites the earlier one, and that entry appears twice in the
                // output.
                map[sortPosition] = item;
            }

            bool clean;
            PositionSorter.Sort(positionItems, out clean, new DefaultMeasureComparer(defaultPositionItems));

            // if the sort was not clean, fall back to the original order
            if (!clean)
                positionItems = defaultPositionItems;

            // build the ordered list
            foreach (var layerInfo in positionItems)
                _measureOrderChildren.Add(map[layerInfo]);
        }

        #endregion //Private Methods

        #endregion //Methods

        #region DefaultMeasureComparer

        // the default approach is to keep the original order if nothing else was specified
        private class DefaultMeasureComparer : IComparer<ISupportPositioning>
        {
            IList<ISupportPositioning> _originalOrderList;
            internal DefaultMeasureComparer(IList<ISupportPositioning> originalOrder)
            {
                _originalOrderList = originalOrder;
            }

            public int Compare(ISupportPositioning x, ISupportPositioning y)
            {
                if (x == y)
                    return 0;

                bool xHasSortInfo = CoreUtilities.HasItems(x.After) || CoreUtilities.HasItems(x.Before);
                bool yHasSortInfo = CoreUtilities.HasItems(y.After) || CoreUtilities.HasItems(y.Before);

                // Items that carry Before or After constraints sort ahead of items that have none.
                // For example, a constrained x gives CompareTo(false, true), which is -1.
                if (xHasSortInfo != yHasSortInfo)
                    return yHasSortInfo.CompareTo(xHasSortInfo);

                // Items without constraints keep their original order, which makes the sort stable
                // by index.
                return _originalOrderList.IndexOf(x).CompareTo(_originalOrderList.IndexOf(y));
            }
        }

        #endregion //DefaultMeasureComparer

        #region EmptySortPosition

        // create an empty ISupportPositioning for use in the sort
        private class EmptySortPosition : ISupportPositioning
        {
            #region ISortPosition Members

            public IEnumerable<string> After
            {
                get { return null; }
            }

            public IEnumerable<string> Before
            {
                get { return null; }
            }

            public string Key
            {
                get { return string.Empty; }
            }

            #endregion //ISortPosition Members
        }

        #endregion //EmptySortPosition
    }
}
