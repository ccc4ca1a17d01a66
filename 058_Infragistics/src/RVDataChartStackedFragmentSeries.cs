/*
 * Wraps a single native stacked fragment, one layer of a stacked bar or column series, which the
 * parent adds to its own collection through AddSeries. Setup only hides markers and sets thickness
 * to 1. Transitions and axes belong to the parent series. A title set here also becomes the
 * fragment's native Name.
 */
namespace Infragistics
{
	public class RVDataChartStackedFragmentSeries : RVDataChartStackedSeries, IRVDataVisualizationNativeElement
	{
		private Infragistics.Reveal.Controls.Charts.StackedFragmentSeries _stackedFragment;

		public RVDataChartStackedFragmentSeries(string contextId) : base(contextId)
		{
			this._stackedFragment = new Infragistics.Reveal.Controls.Charts.StackedFragmentSeries();
			this.SetupNativeElement(this._stackedFragment);
		}

		/// <summary>
		/// A native fragment passed in is adopted untouched. Anything else, including null, leads
		/// to a new fragment with default styling.
		/// </summary>
		public RVDataChartStackedFragmentSeries(string contextId, object stackedFragmentSeries) : base(contextId)
		{
			if (stackedFragmentSeries != null && stackedFragmentSeries is Infragistics.Reveal.Controls.Charts.StackedFragmentSeries)
			{
				this._stackedFragment = (Infragistics.Reveal.Controls.Charts.StackedFragmentSeries) stackedFragmentSeries;
				return;
			}
			this._stackedFragment = new Infragistics.Reveal.Controls.Charts.StackedFragmentSeries();
			this.SetupNativeElement(this._stackedFragment);
		}

		public object GetNativeElement()
		{
			return this._stackedFragment;
		}

		/// <summary>
		/// SetMarkerType, inherited from the stacked base, reaches the native object through
		/// GetSeriesElement, so the field has to be assigned before this runs, as both constructors
		/// do.
		/// </summary>
		public void SetupNativeElement(object nativeElement)
		{
			this.SetMarkerType(Infragistics.RVDataChartMarkerShape.None);
			this._stackedFragment.Thickness = 1;
		}

		public override object GetSeriesElement()
		{
			return this._stackedFragment;
		}

		protected override Infragistics.DataVisualizationItemData GetDataChartItemFromPoint(Infragistics.NativePoint point)
		{
			return (Infragistics.DataVisualizationItemData)this._stackedFragment.GetItemFromSeriesPixel(new System.Windows.Point((double)point.X, (double)point.Y));
		}

		public override bool IsStacked()
		{
			return true;
		}

		public override void SetBrush(int color)
		{
			base.SetBrush(color);
			this._stackedFragment.Outline = this._stackedFragment.Brush;
		}

		/// <summary>
		/// The title is kept by the base and also written to the native fragment's Name.
		/// </summary>
		public override void SetTitle(string title)
		{
			base.SetTitle(title);
			this._stackedFragment.Name = title;
		}

		public void SetValueMemberPath(string memberPath)
		{
			this._stackedFragment.ValueMemberPath = memberPath;
		}
	}
}
