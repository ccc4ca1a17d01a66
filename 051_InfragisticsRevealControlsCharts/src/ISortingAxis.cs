/*
 * Describes an axis whose items can be taken in sorted order. SortedIndices gives that order as a
 * list of item indexes. The other members find the visible index bounds from four rects, convert
 * between indexes and unscaled values, and react to data changes.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;
using System.Windows;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Collections;
using Infragistics.Reveal.Controls;
using System.Collections.Generic;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    [ObfuscationPrefix("i$")]
    internal interface ISortingAxis
    {
        List<int> SortedIndices { get; }
        int GetFirstVisibleIndex(Rect windowRect, Rect viewportRect, Rect effectiveViewport, Rect contentViewport);
        int GetLastVisibleIndex(Rect windowRect, Rect viewportRect, Rect effectiveViewport, Rect contentViewport);
        double GetUnscaledValueAt(int index);
        /// <summary>
        /// Both closest-value lookups take an unscaled value. The first returns an int index, and
        /// the next returns a double exact unsorted index that can fall between items.
        /// </summary>
        int GetIndexClosestToUnscaledValue(double unscaledValue);
        double GetExactUnsortedIndexClosestToUnscaledValue(double unscaledValue);
        void NotifyDataChanged();
        bool IsDateTime { get; }
        void EnsureActualMinimumAndMaximum();
    }
}
