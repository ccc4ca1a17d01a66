using Infragistics.Reveal.Controls.Charts;

using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.Automation;

namespace Infragistics
{
	/// <summary>
	/// Wraps a native 100% stacked bar series; here the axes are swapped, with numeric values on x
	/// and categories on y.
	/// </summary>
	public class RVDataChartStacked100BarSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		Infragistics.Reveal.Controls.Charts.Stacked100BarSeries _stackedBarSeries;

		#region "constructors & initializer"

		public RVDataChartStacked100BarSeries(string contextId)
			: base(contextId)
		{
			_stackedBarSeries = new Infragistics.Reveal.Controls.Charts.Stacked100BarSeries();
			SetupNativeElement(_stackedBarSeries);
		}

		public RVDataChartStacked100BarSeries(string contextId, object stackedBarSeries)
			: base(contextId)
		{
			// A passed series of the right type is kept without setup; anything else, null
			// included, is replaced by a fresh series with the default setup.
			if (stackedBarSeries != null && stackedBarSeries is Infragistics.Reveal.Controls.Charts.Stacked100BarSeries)
			{
				_stackedBarSeries = (Infragistics.Reveal.Controls.Charts.Stacked100BarSeries)stackedBarSeries;
			}
			else
			{
				_stackedBarSeries = new Infragistics.Reveal.Controls.Charts.Stacked100BarSeries();
				SetupNativeElement(null);
			}
		}

		#endregion "constructors & initializer"

		public object GetNativeElement()
		{
			return _stackedBarSeries;
		}

		/// <summary>
		/// method to set initial setting common to every charts - set markers as none, thickness, etc
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			SetMarkerType(RVDataChartMarkerShape.None);
			_stackedBarSeries.Thickness = 1;
			// Must run before the duration line, because it only touches the duration when the
			// animation is disabled.
			this.SetIsTransitionInEnabled(true);
			_stackedBarSeries.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
			_stackedBarSeries.TransitionInMode = CategoryTransitionInMode.SlideOutFromXAxis;
		}

		public override object GetSeriesElement()
		{
			return _stackedBarSeries;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			return (DataVisualizationItemData)_stackedBarSeries.GetItemFromSeriesPixel(new Point(point.X, point.Y));
		}

		/// <summary>
		/// method to add series to stacked bar chart - every series for stacked bar chart should be inherited from IRVDataVisualizationNativeElement
		/// </summary>
		public void AddSeries(IRVDataVisualizationNativeElement series)
		{
			// Each wrapped element must return a StackedFragmentSeries, or the cast throws.
			_stackedBarSeries.Series.Add((StackedFragmentSeries)series.GetNativeElement());
		}

		/// <summary>
		/// Gets the nth StackedFragmentSeries within stackedBarChart specified by index given within range
		/// </summary>
		public override object GetStackedSeries(int index)
		{
			// Only indexes past the end give null; a negative index reaches the collection
			// indexer.
			if (index > _stackedBarSeries.Series.Count - 1)
			{
				return null;
			}

			return _stackedBarSeries.Series[index];
		}

		/// <summary>
		/// gets the count of stacked series withing BarStackedSeries
		/// </summary>
		public override int GetStackedSeriesCount()
		{
			return _stackedBarSeries.Series.Count;
		}

		/// <summary>
		/// returns the xAxis for stacked bar series
		/// </summary>
		public object GetXAxis()
		{
			return _stackedBarSeries.XAxis;
		}

		/// <summary>
		/// returns yaxis for stackedbar series
		/// </summary>
		public object GetYAxis()
		{
			return _stackedBarSeries.YAxis;
		}

		/// <summary>
		/// returns whether this is stacked chart or not
		/// </summary>
		public override bool IsStacked()
		{
			return true;
		}

		/// <summary>
		/// sets the brush for stacked bar series. overridden method to also set outline
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			_stackedBarSeries.Outline = _stackedBarSeries.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			_stackedBarSeries.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				_stackedBarSeries.TransitionInDuration = TimeSpan.Zero;
			}
		}

		/// <summary>
		/// sets itemssource for stacked bar series and yaxis. xaxis will be already set as we have unit column to use for x value
		/// </summary>
		public override void SetItemsSource(CPList dataItems)
		{
			base.SetItemsSource(dataItems);
			// For bars the categories are on the y axis, so the y axis takes the items source; it
			// must be set before this is called.
			_stackedBarSeries.YAxis.ItemsSource = _stackedBarSeries.ItemsSource;
		}

		public void SetXAxis(RVDataChartNumericXAxis yaxis)
		{
			// Throws InvalidCastException unless the element wraps a NumericXAxis.
			_stackedBarSeries.XAxis = (NumericXAxis)yaxis.GetNativeElement();
		}

		/// <summary>
		/// sets the yAxis for stacked bar series 
		/// </summary>
		public void SetYAxis(IRVDataVisualizationNativeElement xaxis)
		{
			// Throws InvalidCastException unless the element wraps a CategoryYAxis.
			_stackedBarSeries.YAxis = (CategoryYAxis)xaxis.GetNativeElement();
		}

	}
}
