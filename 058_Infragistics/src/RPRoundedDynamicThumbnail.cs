/*
 * Wraps a dynamic thumbnail in a rounded, bordered container that clips to its bounds. The first
 * SetModel picks the inner view: a dashboard thumbnail when no widget is given, otherwise a widget
 * thumbnail. Later calls reuse that view even if the widget argument changes, and forward the
 * model to it. Size changes stretch the inner view to fill the container.
 */
namespace Infragistics
{
	using Infragistics.ReportPlus.DashboardModel;

	public class RPRoundedDynamicThumbnail : CPView
	{
		private DynamicThumbnailBase _dynamicThumbnail;
		public RPRoundedDynamicThumbnail(string contextId) : base(contextId)
		{
			SetCornerRadius(CurrentTheme.ItemCornerRadius);

			SetBorderWidth(this.CurrentTheme.BorderWidth1);
			SetBorderColor(this.CurrentTheme.DividerColor.Native);
			this.ClipToBounds = true;

		}
		private void CreateThumb(bool isDashboard)
		{
            // Created only once, so the kind chosen by the first call stays.
            if (_dynamicThumbnail == null)
            {
				if (isDashboard)
				{
                    _dynamicThumbnail =  new DynamicDashboardThumbnail(ContextId);
				}
				else
				{
                    _dynamicThumbnail = new DynamicWidgetThumbnail(ContextId);
				}
                // The container draws the border itself, so the inner view's border is hidden.
                _dynamicThumbnail.HideBorder = true;
                this.AddSubview(_dynamicThumbnail);
			}
		}
		public void SetModel(string id, IDashboardDocument dashboard)
		{
			SetModel(id, null, dashboard);
		}
		public void SetModel(string id, Widget widget, IDashboardDocument dashboard)
		{
			CreateThumb(widget == null);
			this._dynamicThumbnail.SetModel(id, widget, dashboard);
		}
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            if (_dynamicThumbnail !=null)
            {
                MeasureView(_dynamicThumbnail, 0,0, w, h, 1);
			}
        }
	}
}
