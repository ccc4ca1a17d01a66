/*
 * Describes one slider row in a popup list: its range, current value, step and an optional icon
 * for each end, plus the action passed to the base item. Rows built from it are shown by
 * CPPopupSliderViewCell, which CreateNewCell supplies under the "slider" identifier.
 * CalculateSizeToFit reports a size that depends only on the theme and on whether MaxIcon is set.
 */
using Floe.UIEngine;

namespace Infragistics
{


    public class CPPopupSliderItem : CPPopupListItemBase
    {
        public double minValue;
        public double maxValue;
        public double itemValue;
        public double stepInterval;

        public PathIcon MaxIcon;
        public PathIcon MinIcon;

        public CPPopupSliderItem(string contextId, double min, double max, double value, double step, object itemTag, PathIcon maxValIcon, PathIcon minValIcon, CancellableObjectBlock actionItem )
          : base(contextId, itemTag, actionItem)
        {
          minValue = min;
          maxValue = max;
          itemValue = value;
          stepInterval = step;
          MaxIcon = maxValIcon;
          MinIcon = minValIcon;

        }

    public CPPopupSliderItem(string contextId, double min, double max, double value, double step, object itemTag, PathIcon maxValIcon, PathIcon minValIcon, CancellableObjectBlock actionItem, ExecutionBlock minAction, ExecutionBlock maxAction)
        : base(contextId, itemTag, actionItem)
    {
            minValue = min;
            maxValue = max;
            itemValue = value;
            stepInterval = step;
            MaxIcon = maxValIcon;
            MinIcon = minValIcon;

        }

        /// <summary>
        /// Cells are created and reused per identifier, so every slider item shares this identifier
        /// and its cell type.
        /// </summary>
        public override string CellIdentifier
        {
        get { return "slider"; } // typically should be a const - this should be ok, but we should only have a few of these in use
    }

    public override CPPopupListViewCellBase CreateNewCell(string identifier)
    {
        return new CPPopupSliderViewCell(ContextId, identifier);
    }

        /// <summary>
        /// The measure label goes unused because nothing here is text. Height is the theme's large
        /// hit size. Width is 150 densified units plus one square per end, added only when MaxIcon
        /// is set. For example, with a hit size of 44 the width is Densify(150) + 88.
        /// </summary>
        public override void CalculateSizeToFit(CPLabel measureLabel)
    {
        CalculatedHeight = CurrentTheme.LargeHitSize;

        double iconsize = 0;
        if (MaxIcon != null)
        {
            iconsize = CalculatedHeight;
        }
        CalculatedWidth = NativeUIUtility.Utility().Densify(150) + iconsize * 2;
    }


  }


}
