/*
 * Turns a provider's UI metadata into tile data. It takes the localized short title, the
 * description, the icon and the group name, and always marks the tile as highlightable.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class RPDatasourceTypeCellData : RPDatasourceCellDataBase
	{
		public RPDatasourceTypeCellData(string contextId, DatasourceUIMetadata providerMetadata)
		: base(contextId)
		{
			ProviderMetadata = providerMetadata;
			// providerMetadata is dereferenced here, so the constructor needs it non-null. Only
			// GroupName tolerates a null ProviderMetadata assigned later.
			TitleText = providerMetadata.LocalizedShortTitle;
			SubTitleText = providerMetadata.LocalizedDescription;
			CanHighlight = true;
			
			// set the icon
			Icon = providerMetadata.Icon;
		}
		
		public DatasourceUIMetadata ProviderMetadata { get; set; }
		
		public string GroupName { get { return (ProviderMetadata != null) ? ProviderMetadata.LocalizedGroupName : null; } }
	}
}
