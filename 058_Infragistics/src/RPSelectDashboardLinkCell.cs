/*
 * Grid cell that shows the dashboard chosen as a link target, with a thumbnail and the dashboard
 * title on its button. Clicks are forwarded to the bound RPLinkingCellInfo's CellAction. DataSet
 * switches between the selected state and an empty state that shows the select prompt and dims the
 * right button. _dash decides whether the left content area, which holds the thumbnail, is shown.
 */
using CefSharp.Internals;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Directory;
using Infragistics.ReportPlus.DataLayer.Directory.QueryBuilder;
using Infragistics.Reveal.Sdk.Runtime.WPF;

namespace Infragistics
{
	public class RPSelectDashboardLinkCell : CPGridViewItemDropDownCell
	{
		DynamicDashboardThumbnail _dynamicThumbnail;
		IDashboardDocument _dash;

 		public RPSelectDashboardLinkCell (string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier)
		{
			CapturesTabFocus = true;
			_dynamicThumbnail = new DynamicDashboardThumbnail(ContextId);
			AddSubview(_dynamicThumbnail);
			
			SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDashboard));
			RightButton.ShowDropDownButton();
			RightButton.SetDropDownIcon(UIPathIcons.Icons().GetChevronRightIcon());

			TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard));
			SetCornerRadius(0);
		}

		protected override void HandleClick (double x, double y)
		{
			base.HandleClick(x, y);
			
			RPLinkingCellInfo info = (RPLinkingCellInfo)Data;
			// Runs after the base click handling, passing this cell and no extra argument.
			info.CellAction(this, null);
		}
		
		protected override void DataSet()
		{
			base.DataSet();
			
			RPLinkingCellInfo info = (RPLinkingCellInfo)Data;

			if (info.Dashboard != null)
			{
				SetDashboard(info.Dashboard);
				RightButton.RestOpacity = CurrentTheme.RestOpacity;
			}
			else
			{
				// Clearing _dash hides the left content area, because HasLeftContent depends on
				// it.
				_dash = null;
				_dynamicThumbnail.SetModel(null, null);
				SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDashboard));
				RightButton.RestOpacity = CurrentTheme.DisabledOpacity;
				LayoutCell();
			}

		}
		
		void SetDashboard (IDashboardDocument dash)
		{
			_dash = dash;
			_dynamicThumbnail.SetModel(null, _dash);
			// The dashboard title replaces the select prompt on the button.
			SetButtonText(_dash.Title);
			
			LayoutCell();
		}
		
		public override bool HasLeftContent
		{
			get
			{
				return _dash != null;
			}
		}
		
		public override int NumberOfItemsInLeftContentArea
		{
			get
			{
				return 2;
			}
		}

		protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
		{
			if (0 == index)
			{
				double s = guide.ButtonGuide.Size;
				// The thumbnail is twice the button size wide and one size tall, centered
				// vertically. Example: a cell height of 40 and a size of 16 give y 12 and width
				// 32. Only index 0 is laid out.
				ContentContainer.MeasureView(_dynamicThumbnail, x, CurrentHeight / 2 - s / 2, s * 2, s, ResolveOpacity(RestOpacity, true));
			}
		}
	}
}
