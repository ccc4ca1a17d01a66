using Infragistics.Reveal.Controls.Charts;

using System;
using Infragistics.ReportPlus.Automation;

namespace Infragistics
{
	/// <summary>
	/// Wraps a native stacked area series with absolute values, not 100%; fragments are added
	/// through AddSeries.
	/// </summary>
	public class RVDataChartStackedAreaSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		Infragistics.Reveal.Controls.Charts.StackedAreaSeries _stackedArea;

		#region "constructors & initializer"

		public RVDataChartStackedAreaSeries(string contextId)
			: base(contextId)
		{
			_stackedArea = new Infragistics.Reveal.Controls.Charts.StackedAreaSeries();
			SetupNativeElement(_stackedArea);
		}

		public RVDataChartStackedAreaSeries(string contextId, object stackedAreaSeries)
			: base(contextId)
		{
			// A passed series of the right type is kept without setup; anything else, null
			// included, is replaced by a fresh series with the default setup.
			if (stackedAreaSeries != null && stackedAreaSeries is Infragistics.Reveal.Controls.Charts.StackedAreaSeries)
			{
				_stackedArea = (Infragistics.Reveal.Controls.Charts.StackedAreaSeries)stackedAreaSeries;
			}
			else
			{
				_stackedArea = new Infragistics.Reveal.Controls.Charts.StackedAreaSeries();
				SetupNativeElement(null);
			}
		}

		#endregion "constructors & initializer"

		public object GetNativeElement()
		{
			return _stackedArea;
		}

		/// <summary>
		/// method to set initial setting common to every charts - set markers as none, thickness, etc
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			SetMarkerType(RVDataChartMarkerShape.None);
			_stackedArea.Thickness = 1;
			// Must run before the duration line, because it only touches the duration when the
			// animation is disabled.
			this.SetIsTransitionInEnabled(true);
			_stackedArea.TransitionInDuration = TimeSpan.FromSeconds(ThemeManager.Theme(ContextId).VisualizeAnimationDuration);
			_stackedArea.TransitionInMode = CategoryTransitionInMode.SlideOutFromXAxis;
		}

		/// <summary>
		/// returns StackedAreaSeries object
		/// </summary>
		public override object GetSeriesElement()
		{
			return _stackedArea;
		}

		protected override DataVisualizationItemData GetDataChartItemFromPoint(NativePoint point)
		{
			return (DataVisualizationItemData)_stackedArea.GetItemFromSeriesPixel(new System.Windows.Point(point.X, point.Y));
		}

		/// <summary>
		/// method to add series to stackedarea chart - every series for stacked area chart should be inherited from IRVDataVisualizationNativeElement
		/// </summary>
		public void AddSeries(IRVDataVisualizationNativeElement series)
		{
			// Each wrapped element must return a StackedFragmentSeries, or the cast throws.
			_stackedArea.Series.Add((StackedFragmentSeries)series.GetNativeElement());
		}

		/// <summary>
		/// Gets the nth StackedFragmentSeries within stackedAreaChart specified by index given within range
		/// </summary>
		public override object GetStackedSeries(int index)
		{
			// Only indexes past the end give null; a negative index reaches the collection
			// indexer.
			if (index > _stackedArea.Series.Count - 1)
			{
				return null;
			}

			return _stackedArea.Series[index];
		}

		/// <summary>
		/// gets the count of stacked series withing AreaStackedSeries
		/// </summary>
		public override int GetStackedSeriesCount()
		{
			return _stackedArea.Series.Count;
		}

		/// <summary>
		/// returns the xAxis for stacked area series
		/// </summary>
		public object GetXAxis()
		{
			return _stackedArea.XAxis;
		}

		/// <summary>
		/// returns yaxis for stackedarea series
		/// </summary>
		public object GetYAxis()
		{
			return _stackedArea.YAxis;
		}

		/// <summary>
		/// returns whether this is stacked chart or not
		/// </summary>
		public override bool IsStacked()
		{
			return true;
		}

		/// <summary>
		/// sets the brush for stacked area series. overridden method to also set outline
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			// The outline copies the brush as it is now, so each brush change has to go through
			// this method.
			_stackedArea.Outline = _stackedArea.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			_stackedArea.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				_stackedArea.TransitionInDuration = TimeSpan.Zero;
			}
		}

		/// <summary>
		/// sets itemssource for stacked area series and xaxis. y axis will be already set as we have unit column to use for y value
		/// </summary>
		public override void SetItemsSource(CPList dataItems)
		{
			base.SetItemsSource(dataItems);
			// The category x axis shares the series source, so the x axis must be set first or
			// this throws.
			_stackedArea.XAxis.ItemsSource = _stackedArea.ItemsSource;
		}

		/// <summary>
		/// sets the xAxis for stacked area series
		/// </summary>
		public void SetXAxis(IRVDataVisualizationNativeElement xaxis)
		{
			_stackedArea.XAxis = (CategoryAxisBase)xaxis.GetNativeElement();
		}

		/// <summary>
		/// sets the yAxis for stacked area series 
		/// </summary>
		public void SetYAxis(RVDataChartNumericYAxis yaxis)
		{
			_stackedArea.YAxis = (NumericYAxis)yaxis.GetNativeElement();
		}

	}
}
