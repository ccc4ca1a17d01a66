/*
 * Dashboard header that the SDK dashboard view creates. It adds nothing to the base header and
 * only passes the context id on.
 */
using Infragistics.Util;
using Infragistics.Controls.Primitives;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	internal class SdkDashboardHeaderView : DashboardHeaderView
	{
		public SdkDashboardHeaderView(string contextId) : base(contextId)
		{
		}
	}
}
