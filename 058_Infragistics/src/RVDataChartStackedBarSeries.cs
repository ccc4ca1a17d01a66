/*
 * Wraps a native stacked bar series so the rest of the chart code can configure it through plain
 * methods, all acting on the one native object held in the field. A new wrapper either builds a
 * series and applies default styling, or adopts a native series passed in and leaves it as it is.
 * Fragment layers are attached with AddSeries and read back by index. SetItemsSource hands the
 * series' items to its category Y axis, so the axes must be set before data is bound.
 */
namespace Infragistics
{
	public class RVDataChartStackedBarSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		/// <summary>
		/// The native series that every getter returns and every setter changes.
		/// </summary>
		private Infragistics.Reveal.Controls.Charts.StackedBarSeries _stackedBarSeries;

		public RVDataChartStackedBarSeries(string contextId) : base(contextId)
		{
			this._stackedBarSeries = new Infragistics.Reveal.Controls.Charts.StackedBarSeries();
			this.SetupNativeElement(this._stackedBarSeries);
		}

		/// <summary>
		/// A native stacked bar series passed in is adopted without running SetupNativeElement, so
		/// it keeps its own marker, thickness and transition settings. Null or any other type gets
		/// a fresh, styled series instead.
		/// </summary>
		public RVDataChartStackedBarSeries(string contextId, object stackedBarSeries) : base(contextId)
		{
			if (stackedBarSeries != null && stackedBarSeries is Infragistics.Reveal.Controls.Charts.StackedBarSeries)
			{
				this._stackedBarSeries = (Infragistics.Reveal.Controls.Charts.StackedBarSeries) stackedBarSeries;
				return;
			}
			this._stackedBarSeries = new Infragistics.Reveal.Controls.Charts.StackedBarSeries();
			this.SetupNativeElement(this._stackedBarSeries);
		}

		public object GetNativeElement()
		{
			return this._stackedBarSeries;
		}

		/// <summary>
		/// Transitions are enabled before the duration is set, because SetIsTransitionInEnabled
		/// only changes the duration when it disables them. The theme's animation duration, read as
		/// seconds, then replaces the current value.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			this.SetMarkerType(Infragistics.RVDataChartMarkerShape.None);
			this._stackedBarSeries.Thickness = 1;
			this.SetIsTransitionInEnabled(true);
			this._stackedBarSeries.TransitionInDuration = System.TimeSpan.FromSeconds(Infragistics.ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
			this._stackedBarSeries.TransitionInMode = Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode.ItemFrames;
		}

		public override object GetSeriesElement()
		{
			return this._stackedBarSeries;
		}

		protected override Infragistics.DataVisualizationItemData GetDataChartItemFromPoint(Infragistics.NativePoint point)
		{
			return (Infragistics.DataVisualizationItemData)this._stackedBarSeries.GetItemFromSeriesPixel(new System.Windows.Point((double)point.X, (double)point.Y));
		}

		/// <summary>
		/// Expects an element whose native object is a StackedFragmentSeries, such as the stacked
		/// fragment wrapper.
		/// </summary>
		public void AddSeries(Infragistics.IRVDataVisualizationNativeElement series)
		{
			this._stackedBarSeries.Series.Add((Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)series.GetNativeElement());
		}

		/// <summary>
		/// An index past the end returns null. With three fragments, index 3 gives null and index 2
		/// gives the third. With none, index 0 gives null, since 0 &gt; -1.
		/// </summary>
		public override object GetStackedSeries(int index)
		{
			if (index > this._stackedBarSeries.Series.Count - 1)
			{
				return null;
			}
			return this._stackedBarSeries.Series[index];
		}

		public override int GetStackedSeriesCount()
		{
			return this._stackedBarSeries.Series.Count;
		}

		public object GetXAxis()
		{
			return this._stackedBarSeries.XAxis;
		}

		public object GetYAxis()
		{
			return this._stackedBarSeries.YAxis;
		}

		public override bool IsStacked()
		{
			return true;
		}

		/// <summary>
		/// After the base call, whatever Brush holds is copied into Outline, so the bar edges match
		/// the fill.
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			this._stackedBarSeries.Outline = this._stackedBarSeries.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			this._stackedBarSeries.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				this._stackedBarSeries.TransitionInDuration = System.TimeSpan.Zero;
			}
		}

		/// <summary>
		/// The category Y axis is read here, so SetYAxis must have been called first.
		/// </summary>
		public override void SetItemsSource(CPList dataItems)
		{
			base.SetItemsSource(dataItems);
			this._stackedBarSeries.YAxis.ItemsSource = this._stackedBarSeries.ItemsSource;
		}

		public void SetXAxis(Infragistics.RVDataChartNumericXAxis yaxis)
		{
			this._stackedBarSeries.XAxis = (Infragistics.Reveal.Controls.Charts.NumericXAxis)yaxis.GetNativeElement();
		}

		public void SetYAxis(Infragistics.IRVDataVisualizationNativeElement xaxis)
		{
			this._stackedBarSeries.YAxis = (Infragistics.Reveal.Controls.Charts.CategoryYAxis)xaxis.GetNativeElement();
		}
	}
}
