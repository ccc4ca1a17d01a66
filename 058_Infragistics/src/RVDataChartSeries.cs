/*
 * Base class for chart series wrappers. Each subclass overrides GetSeriesElement to return its
 * native series, and the shared methods here fetch that object and branch on its runtime type
 * before reading or writing it. Data enters through SetItemsSource and SetHighlightedSource.
 * Hit-testing leaves through GetItemFromPoint, which asks the subclass hook and then tints the
 * result while a highlighted source is set. Methods that cast straight to Series need a subclass
 * whose element is one.
 */
using Infragistics.Reveal.Controls.Charts;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class RVDataChartSeries
    {
        /// <summary>
        /// Context key that subclasses pass to ThemeManager.Theme when they read theme values such
        /// as the animation duration.
        /// </summary>
        private string _contextId;

		public RVDataChartSeries(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId{
            get { return _contextId; }
        }

        /// <summary>
        /// Hit-test hook; the base returns null, so GetItemFromPoint yields null unless a subclass
        /// overrides it.
        /// </summary>
        protected virtual DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
        {
            return null;
        }

        protected virtual double HighlightedValuesFadeOpacity()
        {
            return 0.2;
        }

        public DataVisualizationItemData GetItemFromPoint(NativePoint point)
        {
            DataVisualizationItemData dataVisualizationItemData = this.GetDataChartItemFromPoint(point);
            if (dataVisualizationItemData != null && this.HasHighlightedValues())
            {
                // Scales the value getAlpha returns for the item colour by the fade factor and
                // truncates to int: with 255 and the default 0.2 this gives 51. The item's Color
                // stays as it is; only HighlightedColor takes the result.
                int num = (int)((double)ColorUtility.getAlpha(dataVisualizationItemData.Color) * HighlightedValuesFadeOpacity());
                dataVisualizationItemData.HighlightedColor = ColorUtility.ApplyAlphaToColor(num, dataVisualizationItemData.Color);
            }
            return dataVisualizationItemData;
        }

        public CPList GetItemsFromSeries()
        {
            CPList cpList = new CPList();
            // Needs the element to be a Series with an ItemsSource set; the typed foreach casts
            // each entry to DataVisualizationItemData and throws on any other type.
            foreach (DataVisualizationItemData dataItem in ((Series)this.GetSeriesElement()).ItemsSource)
            {
                cpList.Add(dataItem);
            }
            return cpList;
        }

        /// <summary>
        /// Stack hooks: the base reports no stack, zero parts and null for every index.
        /// </summary>
        public virtual object GetStackedSeries(int index)
        {
            return null;
        }

        public virtual int GetStackedSeriesCount()
        {
            return 0;
        }

        public virtual bool IsStacked()
        {
            return false;
        }

        /// <summary>
        /// The mode is set to Cluster before the source is assigned and switched to Overlay only
        /// for a non-null source, so clearing with null leaves Cluster in place. Fragment series
        /// take only the source with no mode change, and element kinds outside these three are
        /// ignored.
        /// </summary>
        public virtual void SetHighlightedSource(CPList dataItems)
        {
            object seriesElement = GetSeriesElement();
            if (seriesElement is StackedSeriesBase)
            {
                StackedSeriesBase stackedSeriesBase = (StackedSeriesBase)seriesElement;
                stackedSeriesBase.HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Cluster;
                stackedSeriesBase.HighlightedItemsSource = (IEnumerable)dataItems;
                if (dataItems != null)
                {
                    stackedSeriesBase.HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Overlay;
                }
            }
            else if (seriesElement is StackedFragmentSeries)
            {
                ((StackedFragmentSeries)seriesElement).HighlightedItemsSource = (IEnumerable)dataItems;
            }
            else if (seriesElement is Series)
            {
                Series series = (Series)seriesElement;
                series.HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Cluster;
                series.HighlightedItemsSource = (IEnumerable)dataItems;
                if (dataItems != null)
                {
                    series.HighlightedValuesDisplayMode = SeriesHighlightedValuesDisplayMode.Overlay;
                }
            }
        }

        public double GetHighlightedValueAtPosition(int index)
        {
            CPList collection = this.GetHighlightedValues();
            // Returns 0.0 when no highlighted source is set or the index is at or past its end;
            // for example, index 3 on a two-item list gives 0.0 instead of throwing.
            DataVisualizationItemData dataVisualizationItemData = (collection != null && index < collection.Count) ? (DataVisualizationItemData)collection[index] : null;
            if (dataVisualizationItemData == null)
            {
                return 0.0;
            }
            return dataVisualizationItemData.Value;
        }

        /// <summary>
        /// Casts whatever highlighted source the native series holds to CPList, so a source set
        /// from elsewhere must be a CPList. Returns null when none is set or the element is none of
        /// the three kinds.
        /// </summary>
        private CPList GetHighlightedValues()
        {
            object seriesElement = GetSeriesElement();
            if (seriesElement is StackedSeriesBase)
            {
                return (CPList)((StackedSeriesBase)seriesElement).HighlightedItemsSource;
            }
            if (seriesElement is StackedFragmentSeries)
            {
                return (CPList)((StackedFragmentSeries)seriesElement).HighlightedItemsSource;
            }
            if (seriesElement is Series)
            {
                return (CPList)((Series)seriesElement).HighlightedItemsSource;
            }
            return null;
        }

        /// <summary>
        /// True as soon as any highlighted source is assigned, even an empty list, which also turns
        /// on tinting in GetItemFromPoint.
        /// </summary>
        public bool HasHighlightedValues()
        {
            return this.GetHighlightedValues() != null;
        }

        public virtual void SetItemsSource(CPList dataItems)
        {
            object seriesElement = GetSeriesElement();
            if (seriesElement is StackedSeriesBase)
            {
                StackedSeriesBase stackedSeriesBase = (StackedSeriesBase)seriesElement;
                // For stacked series a second call appends: the new items go onto the existing
                // list and that same list is assigned back, so calls with 3 and then 2 items leave
                // 5. Every other series kind has its source replaced.
                if (stackedSeriesBase.ItemsSource == null)
                {
                    stackedSeriesBase.ItemsSource = dataItems;
                }
                else
                {
                    CPList cpList = (CPList)stackedSeriesBase.ItemsSource;
                    cpList.AddRange((IEnumerable<object>)dataItems);
                    stackedSeriesBase.ItemsSource = cpList;
                }
            }
            else if (seriesElement is StackedFragmentSeries)
            {
                ((StackedFragmentSeries)seriesElement).ItemsSource = dataItems;
            }
            else if (seriesElement is Series)
            {
                ((Series)seriesElement).ItemsSource = dataItems;
            }
        }

        public virtual object GetSeriesElement()
        {
            return null;
        }

        public string GetTitle()
        {
            // Returns null for element kinds other than Series and StackedFragmentSeries.
            object seriesElement = GetSeriesElement();
            if (seriesElement is Series)
            {
                return (string)((Series)seriesElement).Title;
            }
            if (seriesElement is StackedFragmentSeries)
            {
                return (string)((StackedFragmentSeries)seriesElement).Title;
            }
            return null;
        }

        public NativePoint GetValuePosition(NativePoint point)
        {
            // The element must be a Series for this cast; the coordinates pass through float on
            // the way in and out.
            Point seriesValuePositionFromSeriesPixel = ((Series)GetSeriesElement()).GetSeriesValuePositionFromSeriesPixel((new Point((float)point.X, (float)point.Y)), true, true);
            return new NativePoint((float)seriesValuePositionFromSeriesPixel.X, (float)seriesValuePositionFromSeriesPixel.Y);
        }

        public virtual void SetBrush(int color)
        {
            // Each call builds a new SolidColorBrush from the integer colour; element kinds other
            // than Series and StackedFragmentSeries keep their brush.
            object seriesElement = GetSeriesElement();
            if (seriesElement is Series)
            {
                ((Series)seriesElement).Brush = (Brush)(new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color)));
            }
            else if (seriesElement is StackedFragmentSeries)
            {
                ((StackedFragmentSeries)seriesElement).Brush = (Brush)(new SolidColorBrush(NativeColorUtility.ConvertIntToNativeColor(color)));
            }
        }

        public virtual void SetThickness(double thickness)
        {
            // Only CategorySeries take a thickness; any other element ignores the call.
            object seriesElement = this.GetSeriesElement();
            if (seriesElement is CategorySeries)
            {
                ((CategorySeries)seriesElement).Thickness = thickness;
            }
        }

        public virtual void SetTitle(string title)
        {
            object seriesElement = GetSeriesElement();
            if (seriesElement is Series)
            {
                ((Series)seriesElement).Title = title;
            }
            else if (seriesElement is StackedFragmentSeries)
            {
                ((StackedFragmentSeries)seriesElement).Title = title;
            }
        }
    }
}
