/*
 * Wraps the native data chart as a visualization element. Construction applies theme fonts,
 * drag-pan interaction, zoom limits and plot margins, and setting Theme restyles background and
 * foreground colors. Series lookups skip annotation layers, and the viewport helpers give a center
 * point and a hit test. Selection works on DataVisualizationItemData items matched by Index: a
 * value is found by Title in series 0's data source, then that row is selected in every series,
 * skipping rows already selected.
 */
using System;
using System.Windows.Documents;
using Infragistics.ReportPlus.DashboardModel.BindingModel;
using Infragistics.ReportPlus.Elements;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows;
using Chart.WPF;
using Chart.WPF.Chart.Interfaces;
using Chart.WPF.Chart.Markers;
using Chart.WPF.Chart.Utilities;
using Chart.WPF.Chart.DataVisualizers;
using Chart.WPF.Chart.Enumerations;
using Chart.WPF.Chart.Axis.Enumerations;
using Infragistics.ReportPlus.DataLayer;
using DAFramework;

namespace Infragistics
{
	public class RVDataChart :  RVDataChartNative, IRVDataVisualizationVisualElement, IRVDataVisualizationNativeElement
	{
		#region Fields
		/// <summary>
		/// Passed to the native chart as WindowRectMinWidth in SetupNativeElement.
		/// </summary>
		public static double ZOOM_MIN_LEVEL = 0.2;
		private DashboardTheme _theme;
		#endregion // Fields

		#region Properties
		public DashboardTheme Theme
		{
			get { return this._theme; }
			// Styling is reapplied each time a theme is set, and ApplyStyling reads its colors
			// from this property.
			set
			{
				this._theme = value;
				this.ApplyStyling ();
			}
		}
		#endregion // Properties

		#region Constructor
		public RVDataChart ( string contextId )  : base( contextId )
		{
            // SetupNativeElement does not read its argument, so null is passed.
            this.SetupNativeElement(null);
		}
        #endregion // Constructor

        #region IRVDataVisualizationVisualElement
        public void AddElementToView(BaseVisualization visualization)
        {
            visualization.AddSubview(this);
        }

        public void RemoveElementFromView(BaseVisualization visualization)
        {
            visualization.RemoveSubview(this);
        }
        #endregion //IRVDataVisualizationVisualElement

        #region IRVDataVisualizationNativeElement
        public void SetupNativeElement(object nativeElement)
		{
            CPTheme theme = this.CurrentTheme;
			this.FontFamily = theme.RegularFont;
			this.FontSize = theme.FontSizeSecondary;
			this.DefaultInteraction = RVDataChartInteractionState.DragPan;
			this.ShouldAutoExpandMarginForInitialLabels = true;

			// Set some default settings
			this.HighlightingMode = RVDataChartSeriesHighlightingMode.FadeOthersSpecific;
			this.LegendHighlightingMode = RVDataChartLegendHighlightingMode.None;
			this.WindowRectMinWidth = RVDataChart.ZOOM_MIN_LEVEL;
			this.ShouldPanOnMaximumZoom = false;
			this.PlotAreaMinHeight = 25;
			this.PlotAreaMinWidth = 25;
			this.PlotAreaMargin = new NativeRect(5, 5, 5, 5);
		}

		public object GetNativeElement ()
		{
			return this.DataChartElement;
		}

		public void ApplyStyling ()
		{
			this.BackgroundColor = Theme.WidgetBackgroundColor;
			this.PlotAreaBackground = Theme.WidgetBackgroundColor;
			// The foreground uses the theme color at the OPACITY_80 alpha level.
			this.ForegroundColor = ColorUtility.TransitionAlpha(Theme.ForegroundColor, DashboardTheme.OPACITY_80);
		}
		#endregion // IRVDataVisualizationNativeElement

		#region Index

		/// <summary>
		/// Counts only series that are not annotation layers: with series [line, annotation,
		/// column], index 1 returns the column. Returns null when index is past the last charted
		/// series.
		/// </summary>
		public object GetChartedSeries ( int index )
		{
			int countSoFar = 0;
			for (int i = 0; i < this.SeriesCount; i++ )
			{
				object currentSeries = this.GetSeries (i);
				if (!this.IsSeriesAnnotationLayer (currentSeries))
				{
					if (countSoFar == index) { return currentSeries; }
					countSoFar++;
				}
			}
			return null;
		}

		#endregion

		#region Natural Position

		public NativePoint GetViewportCenter ( double yOffset )
		{
			var viewportRect = this.ViewportRect;
			// X is the viewport's horizontal center including its X offset, while Y is half the
			// viewport height plus the given yOffset instead of the viewport's own Y.
			return new NativePoint ((float)(viewportRect.Width/2f + viewportRect.X), (float)(viewportRect.Height/2f + yOffset));
		}

		public bool IsPointOverChart ( NativePoint point, double yOffset )
		{
			var viewportRect = this.ViewportRect;
            double minX = 0;
			// Only x below 0 and the vertical band from yOffset to yOffset plus the viewport
			// height are tested; x is not compared with the viewport width.
			if (point.X < minX || point.Y < yOffset || point.Y > (viewportRect.Height + yOffset)) { return false; }
			return true;
		}

		#endregion

		#region Reset / Clear

		public void RemoveAllSeriesAndAxes ()
		{
            // Axes are cleared before series.
            ClearAxes();
            ClearSeries();
		}

        #endregion

        #region Data Selection

        public CPList GetSelectedSeriesItems()
        {
            return GetSelectedSeriesItemsNative();
        }

        public void DeleteSelectedSeriesItem(int rowIndex)
        {
            var movedItems = new CPList();

            // Figure out which items are being deleted
            CPList selectedItems = GetSelectedSeriesItemsNative();
            // Every selection whose item has this row Index is collected across all series, so one
            // call removes that row's selection in each series.
            for (int i = 0; i < selectedItems.Count; i++)
            {
                var selection = (RVDataChartSelectionItem)selectedItems[i];
                if (selection.Item != null && ((DataVisualizationItemData)selection.Item).Index == rowIndex)
                {
                    movedItems.Add(selection);
                }
            }

            // Remove the items
            DeleteSelectedSeriesItemNative(movedItems);
        }
        public void AddSelectedSeriesValue(object value)
        {
            // A result of -1 means no item matched, and nothing is selected.
            int index = FindIndexForValue(value);
            if (index > -1)
            {
                AddSelectedSeriesItem(index);
            }
        }

        public void AddSelectedSeriesItem(int rowIndex)
        {
            // If any existing selection already has this row Index, the method returns without
            // adding anything.
            CPList selectedItems = GetSelectedSeriesItemsNative();
            for (int i = 0; i < selectedItems.Count; i++)
            {
                var selection = (RVDataChartSelectionItem)selectedItems[i];
                if (selection.Item != null && ((DataVisualizationItemData)selection.Item).Index == rowIndex)
                {
                    // Ensure we don't duplicate selection
                    return;
                }
            }

            // Select the item by value
            for (int i = 0; i < this.SeriesCount; i++)
            {
                CPList dataSource = GetSeriesDataSourceNative(i);
                if (dataSource != null)
                {
                    var item = new RVDataChartSelectionItem(dataSource[rowIndex], this.GetSeries(i));
                    AddSelectedSeriesItemNative(item);
                }
            }
        }

        public int FindIndexForValue(object value)
        {
            int index = -1;
            // Only series 0 is searched. Titles are compared with Equals, and a null title matches
            // a null value. The first match wins, and its Index is returned rather than its list
            // position.
            CPList listItems = GetSeriesDataSourceNative(0);
            for (int i = 0; i < listItems.Count; i++)
            {
                var dataItem = (DataVisualizationItemData)listItems[i];
                if ((dataItem.Title == null && value == null) || (dataItem.Title != null && dataItem.Title.Equals(value)))
                {
                    index = dataItem.Index;
                    break;
                }
            }
            return index;
        }

        public void ClearSelectedSeriesItems()
        {
            ClearSelectedSeriesItemsNative();
        }

        public void AllowMultipleSelection(bool allow)
        {
            AllowMultipleSelectionNative(allow);
        }
        #endregion
    }
}
