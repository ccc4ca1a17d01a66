/*
 * Pairs a selected data item with the series it belongs to, plus an optional native object;
 * RVDataChart builds these with the two-argument constructor and matches them by the item's Index.
 */
using System;

namespace Infragistics
{
	public class RVDataChartSelectionItem
	{
		public object Item;
        public object Series;
        public object NativeObject;

        public RVDataChartSelectionItem()
        {
        }

        public RVDataChartSelectionItem(Object itemObj, Object seriesObj)
        {
            Item = itemObj;
            Series = seriesObj;
        }

        public RVDataChartSelectionItem(Object itemObj, Object seriesObj, Object nativeObj)
        {
            Item = itemObj;
            Series = seriesObj;
            NativeObject = nativeObj;
        }
    }
}
