/*
 * Sets up the hierarchical data-source picker for DataDotWorld datasets. The constructor passes
 * true, false and a null metadata item to the base. The overrides supply localized header, alert
 * and error texts, the cell icon and property copying. Both no-elements texts fill a %@
 * placeholder: the title with the localized datasets word, the message with the source's account
 * id. There is no follow-up screen after a selection, because CreateNextViewController returns
 * null for every item.
 */
using System;
using Core.cp;
using Core.cpn;
using Core.util;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.UI.Controls;
using Infragistics.ReportPlus.DataLayer.UI.CPN;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public class RPDataDotWorldDataSourceViewController : RPDataSourceHierPropSelectorViewController
	{
		public RPDataDotWorldDataSourceViewController(String contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
			: base(contextId, dataSource, isEditing, onCompleted, true, false, (MetadataItem)null)
		{
		}
		
		protected override String LocalizedHeaderText
		{
			get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldAddDataset); }
		}
		
		protected override String LocalizedSubtitleText
		{
			// The subtitle is null rather than a localized text.
			get { return null; }
		}
		
		protected override String LocalizedNoElementsAlertTitle
		{
			// The %@ in the localized NoXFound text is replaced with the localized datasets word.
			get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound), "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldDatasets)); }
		}
		
		protected override String LocalizedNoElementsAlertMessage
		{
			// The %@ in the message is replaced with the account id that RPDatasourceHelper
			// reports for this source.
			get { return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoDataDotWorldDatasets), "%@", RPDatasourceHelper.GetAccountIdForDataSource(this.DataSource)); }
		}
		
		protected override String AccountErrorHeader
		{
			get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldAccountErrorHeader); }
		}
		
		protected override String AccountErrorMessage
		{
			get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldAccountErrorMessage); }
		}
		
		protected override String DataErrorHeader
		{
			get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldDataErrorHeader); }
		}
		
		protected override String DataErrorMessage
		{
			get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataDotWorldDataErrorMessage); }
		}
		
		protected override PathIcon CellIcon
		{
			// Each dataset row uses the BigQuery dataset icon.
			get { return EMIcons.Icons().GetBigQueryDatasetIcon(); }
		}
		
		protected override void CopyProperties(MetadataItem fromMetadataItem, BaseDataSource toDS)
		{
			// Copying the selected item's properties onto the source is done by
			// DataDotWorldProviderModel.
			DataDotWorldProviderModel.CopyProperties(fromMetadataItem, toDS);
		}
		
		protected override ViewController CreateNextViewController(BaseDataSource _dataSource, bool _isEditing, ObjectBlock _onCompleted, bool v, MetadataItem cellData)
		{
			// Returns null whatever the selected item.
			return null;
		}
	}
}
