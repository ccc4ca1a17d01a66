/*
 * Database-style provider UI for DataDotWorld. Its data-source screen is an
 * RPDataDotWorldDataSourceViewController, ProviderKey returns the DataDotWorld key constant, and
 * the context id and metadata browser come from RVDatabaseUI.
 */
using System;
using Core.cp;
using Core.cpn;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.UI.Controls;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public class DataDotWorldUI : RVDatabaseUI
	{
		public DataDotWorldUI(String contextId)
			: base(contextId)
		{
		}
		
		public override ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
		{
			return new RPDataDotWorldDataSourceViewController(this.ContextId, datasource, isEditing, onCompleted);
		}
		
		protected override String ProviderKey
		{
			get { return ProviderKeys.DataDotWorldProviderKey; }
		}
	}
}
