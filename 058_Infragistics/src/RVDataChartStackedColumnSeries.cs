/*
 * Wraps a native stacked column series, the vertical counterpart of the stacked bar wrapper: a
 * category X axis and a numeric Y axis. A new wrapper builds and styles a series, or adopts a
 * native one passed in without changing it. Fragment layers are added through AddSeries and read
 * back by index. SetItemsSource shares the items with the X axis, so SetXAxis has to run before
 * data is bound.
 */
namespace Infragistics
{
	public class RVDataChartStackedColumnSeries : RVDataChartMarkerSeries, IRVDataVisualizationNativeElement
	{
		private Infragistics.Reveal.Controls.Charts.StackedColumnSeries _stackedColumn;

		public RVDataChartStackedColumnSeries(string contextId) : base(contextId)
		{
			this._stackedColumn = new Infragistics.Reveal.Controls.Charts.StackedColumnSeries();
			this.SetupNativeElement(this._stackedColumn);
		}

		/// <summary>
		/// An object of the native column type is kept exactly as passed, skipping the default
		/// styling. Null or a different type falls through to a newly built and styled series.
		/// </summary>
		public RVDataChartStackedColumnSeries(string contextId, object stackedColumnSeries) : base(contextId)
		{
			if (stackedColumnSeries != null && stackedColumnSeries is Infragistics.Reveal.Controls.Charts.StackedColumnSeries)
			{
				this._stackedColumn = (Infragistics.Reveal.Controls.Charts.StackedColumnSeries) stackedColumnSeries;
				return;
			}
			this._stackedColumn = new Infragistics.Reveal.Controls.Charts.StackedColumnSeries();
			this.SetupNativeElement(this._stackedColumn);
		}

		public object GetNativeElement()
		{
			return this._stackedColumn;
		}

		/// <summary>
		/// Enabling first and then setting the duration matters: SetIsTransitionInEnabled(false)
		/// would zero the duration, while true leaves it alone. The theme value in seconds is the
		/// final duration.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			this.SetMarkerType(Infragistics.RVDataChartMarkerShape.None);
			this._stackedColumn.Thickness = 1;
			this.SetIsTransitionInEnabled(true);
			this._stackedColumn.TransitionInDuration = System.TimeSpan.FromSeconds(Infragistics.ThemeManager.Theme(this.ContextId).VisualizeAnimationDuration);
			this._stackedColumn.TransitionInMode = Infragistics.Reveal.Controls.Charts.CategoryTransitionInMode.ItemFrames;
		}

		public override object GetSeriesElement()
		{
			return this._stackedColumn;
		}

		protected override Infragistics.DataVisualizationItemData GetDataChartItemFromPoint(Infragistics.NativePoint point)
		{
			return (Infragistics.DataVisualizationItemData)this._stackedColumn.GetItemFromSeriesPixel(new System.Windows.Point((double)point.X, (double)point.Y));
		}

		/// <summary>
		/// The added element's native object must be a StackedFragmentSeries; it joins the column's
		/// Series collection in call order.
		/// </summary>
		public void AddSeries(Infragistics.IRVDataVisualizationNativeElement series)
		{
			this._stackedColumn.Series.Add((Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)series.GetNativeElement());
		}

		/// <summary>
		/// Past the last fragment the result is null. With two fragments, index 1 returns the
		/// second and index 2 returns null.
		/// </summary>
		public override object GetStackedSeries(int index)
		{
			if (index > this._stackedColumn.Series.Count - 1)
			{
				return null;
			}

			return this._stackedColumn.Series[index];
		}

		public override int GetStackedSeriesCount()
		{
			return this._stackedColumn.Series.Count;
		}

		public object GetXAxis()
		{
			return this._stackedColumn.XAxis;
		}

		public object GetYAxis()
		{
			return this._stackedColumn.YAxis;
		}

		public override bool IsStacked()
		{
			return true;
		}

		/// <summary>
		/// Outline takes the brush that Brush holds after the base call, giving each column a
		/// border the same color as its fill.
		/// </summary>
		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			this._stackedColumn.Outline = this._stackedColumn.Brush;
		}

		public void SetIsTransitionInEnabled(bool enabled)
		{
			this._stackedColumn.IsTransitionInEnabled = enabled;
			if (!enabled)
			{
				this._stackedColumn.TransitionInDuration = System.TimeSpan.Zero;
			}
		}

		/// <summary>
		/// Dereferences the X axis, which must already be set through SetXAxis.
		/// </summary>
		public override void SetItemsSource(CPList dataItems)
		{
			base.SetItemsSource(dataItems);
			this._stackedColumn.XAxis.ItemsSource = this._stackedColumn.ItemsSource;
		}

		public void SetXAxis(Infragistics.IRVDataVisualizationNativeElement xaxis)
		{
			this._stackedColumn.XAxis = (Infragistics.Reveal.Controls.Charts.CategoryAxisBase)xaxis.GetNativeElement();
		}

		public void SetYAxis(Infragistics.RVDataChartNumericYAxis yaxis)
		{
			this._stackedColumn.YAxis = (Infragistics.Reveal.Controls.Charts.NumericYAxis)yaxis.GetNativeElement();
		}
	}
}
