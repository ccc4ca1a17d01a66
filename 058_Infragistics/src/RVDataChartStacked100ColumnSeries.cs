using Infragistics.Reveal.Controls.Charts;

using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.Automation;

namespace Infragistics
{
	/// <summary>
	/// Wraps a native 100% stacked column series, with categories on x and numeric values on y.
	/// </summary>
	public class RVDataChartStacked100ColumnSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		Infragistics.Reveal.Controls.Charts.Stacked100ColumnSeries _stackedColumn;

		#region "constructors & initializer"

		public RVDataChartStacked100ColumnSeries(string contextId)
			: base(contextId)
		{
			_stackedColumn = new Infragistics.Reveal.Controls.Charts.Stacked100ColumnSeries();
			SetupNativeElement(_stackedColumn);
		}

		public RVDataChartStacked100ColumnSeries(string contextId, object stackedColumnSeries)
			: base(contextId)
		{
			// A passed series of the right type is kept without setup; anything else, null
			// included, is replaced by a fresh series with the default setup.
			if (stackedColumnSeries != null && stackedColumnSeries is Infragistics.Reveal.Controls.Charts.Stacked100ColumnSeries)
			{
				_stackedColumn = (Infragistics.Reveal.Controls.Charts.Stacked100ColumnSeries)stackedColumnSeries;
			}
			else
			{
				_stackedColumn = new Infragistics.Reveal.Controls.Charts.Stacked100ColumnSeries();
				SetupNativeElement(null);
			}
		}

		#endregion "constructors & initializer"

		public object GetNativeElement()
		{
			return _stackedColumn;
		}

		/// <summary>
		/// method to set initial setting common to every charts - set markers as none, thickness, etc
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			SetMarkerType(RVDataChartMarkerShape.None);
			_stackedColumn.Thickness = 1;
			// Must run before the duration line, because it only touches the duration when the
			// animation is disabled.
			this.SetIsTransitionInEnabled(true);
			_stackedColumn.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
			_stackedColumn.TransitionInMode = CategoryTransitionInMode.SlideOutFromXAxis;
		}

		public override object GetSeriesElement()
		{
			return _stackedColumn;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			return (DataVisualizationItemData)_stackedColumn.GetItemFromSeriesPixel(new Point(point.X, point.Y));
		}

		/// <summary>
		/// method to add series to stacked column chart - every series for stacked column chart should be inherited from IRVDataVisualizationNativeElement
		/// </summary>
		public void AddSeries(IRVDataVisualizationNativeElement series)
		{
			// Each wrapped element must return a StackedFragmentSeries, or the cast throws.
			_stackedColumn.Series.Add((StackedFragmentSeries)(series.GetNativeElement()));
		}

		/// <summary>
		/// Gets the nth StackedFragmentSeries within stackedColumnChart specified by index given within range
		/// </summary>
		public override object GetStackedSeries(int index)
		{
			// Only indexes past the end give null; a negative index reaches the collection
			// indexer.
			if (index > _stackedColumn.Series.Count - 1)
			{
				return null;
			}

			return _stackedColumn.Series[index];
		}

		/// <summary>
		/// gets the count of stacked series withing ColumnStackedSeries
		/// </summary>
		public override int GetStackedSeriesCount()
		{
			return _stackedColumn.Series.Count;
		}

		/// <summary>
		/// returns the xAxis for stacked column series
		/// </summary>
		public object GetXAxis()
		{
			return _stackedColumn.XAxis;
		}

		/// <summary>
		/// returns yaxis for stackedColumn series
		/// </summary>
		public object GetYAxis()
		{
			return _stackedColumn.YAxis;
		}

		/// <summary>
		/// returns whether this is stacked chart or not
		/// </summary>
		public override bool IsStacked()
		{
			return true;
		}

		/// <summary>
		/// sets the brush for stacked column series. overridden method to also set outline
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			// The outline copies the brush as it is now, so a later brush change made elsewhere is
			// not mirrored.
			_stackedColumn.Outline = _stackedColumn.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			_stackedColumn.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				_stackedColumn.TransitionInDuration = TimeSpan.Zero;
			}
		}

		/// <summary>
		/// sets itemssource for stacked column series and xaxis. y axis will be already set as we have unit column to use for y value
		/// </summary>
		public override void SetItemsSource(CPList dataItems)
		{
			base.SetItemsSource(dataItems);
			// The category x axis shares the series source, so the x axis must be set first or
			// this throws.
			_stackedColumn.XAxis.ItemsSource = _stackedColumn.ItemsSource;
		}

		/// <summary>
		/// sets the xAxis for stacked column series
		/// </summary>
		public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
		{
			_stackedColumn.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
		}

		/// <summary>
		/// sets the yAxis for stacked column series 
		/// </summary>
		public void SetYAxis(RVDataChartNumericYAxis yaxis)
		{
			_stackedColumn.YAxis = (NumericYAxis)yaxis.GetNativeElement();
		}

	}
}
