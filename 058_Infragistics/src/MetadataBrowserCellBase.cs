/*
 * Builds a composite grid cell that stacks a data source summary row above optional allow-access,
 * refresh and server-aggregation rows, and lays them out vertically. The constructor creates the
 * child cells once. Later calls toggle their visibility or feed them data. GetCalculatedHeight and
 * SizeChanged both skip any child that is null or hidden. SetProviderMetadata and
 * SetLastUpdateDate change content and then request a new layout. Subclasses can place extra
 * content below the stacked rows through LayoutBottomArea, which receives the y where the last
 * visible row ends.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.Locales;
using Reveal.Sdk;
using Infragistics.ReportPlus.Miscellaneous;
using Infragistics.ReportPlus.UIComponents;

namespace Infragistics
{
	public class MetadataBrowserCellBase : CPGridViewCellBase
	{
		private RPDatasourceCell _dataSourceItemCell;
		private RPDatasourceRefreshCell _dataSourceRefreshItemCell;
		private RPDatasourceAllowAccessCell _dataSourceAllowAccessItemCell;
		private RPDatasourceServerAggregationCell _dataSourceServerAggregationCell;

		private MetadataItem _metadataItem;
		/// <summary>
		/// Height of the top data source row, taken from the theme's extra large hit size in the
		/// constructor.
		/// </summary>
		private double _dsih;
		/// <summary>
		/// Height shared by each secondary row (allow access, refresh, server aggregation), taken
		/// from the theme's large hit size.
		/// </summary>
		private double _dsrih;
		private ProviderMetadata _providerMetadata;

		[Weak]
		public CPObjectDelegate NotificationDelegate;

		/// <summary>
		/// Forwards to the aggregation row, which the constructor always creates, so the field is
		/// not null here.
		/// </summary>
		public void SetServerSideAggregationSupportedByGroup(bool isServerSideAggregationSupportedByGroup)
		{
			this._dataSourceServerAggregationCell.SetEnabledForCurrentGroup(isServerSideAggregationSupportedByGroup);
		}

		public MetadataBrowserCellBase(string contextId, string identifier, string setupDescription, string setupSubtitle, string title, string subTitle, string providerKey, string resourceProviderKey, string actionText, MetadataItem metadataItem, BaseDataSource resourceDataSource, ExecutionBlock actionClicked)
								: this(contextId, identifier, setupDescription, setupSubtitle, title, subTitle, providerKey, resourceProviderKey, null, actionText, metadataItem, resourceDataSource, actionClicked)
		{
		}

		/// <summary>
		/// Child cells are added as subviews in stacking order: data source row, optional
		/// allow-access row, refresh row, then aggregation row.
		/// </summary>
		public MetadataBrowserCellBase(string contextId, string identifier, string setupDescription, string setupSubtitle, string title, string subTitle, string providerKey, string resourceProviderKey, 
			string resourceType, string actionText, MetadataItem metadataItem, BaseDataSource resourceDataSource, ExecutionBlock actionClicked)
					: base(contextId, identifier)
		{
			this.CapturesTabFocus = true;

			this._metadataItem = metadataItem;

			// For Salesforce resources the subtitle passed in is replaced by the "Url" property of
			// the metadata item's data source.
			subTitle = resourceProviderKey.Equals("SALESFORCE") ? (string)metadataItem.DataSource.Properties.GetObjectValue("Url") : subTitle;
			var cellData = new RPMetadataDatasourceCellData(this.ContextId, providerKey, title, subTitle, resourceProviderKey, resourceType, null, actionClicked);
			this._dataSourceItemCell = new RPDatasourceCell(this.ContextId, "datasourceCell", (RPDatasourceCellDataBase)cellData);
			// The action button is created only when a click handler is given; the same handler is
			// also stored in the cell data.
			if (actionClicked != null)
			{
				this._dataSourceItemCell.CreateActionButton(actionText, actionClicked);
			}

			this.AddSubview(this._dataSourceItemCell);

			// The allow-access row exists only when the provider has public link support in the
			// current embedding mode and the item has a resource item that supports cloud sharing.
			// Otherwise the field stays null, which the height and layout code check.
			if (DataLayerUtility.HasPublicLinkSupport(resourceProviderKey, SdkUtility.IsEmbedded()) && this._metadataItem.DataSourceItem != null 
			    && this._metadataItem.DataSourceItem.ResourceItem != null && DashboardModelUtils.SupportsCloudSharing(resourceProviderKey, this._metadataItem.DataSourceItem.ResourceItem))
			{
				this._dataSourceAllowAccessItemCell = new RPDatasourceAllowAccessCell(this.ContextId, "datasourceAllowAccessCell", this._metadataItem);
				this._dataSourceAllowAccessItemCell.SetAccessibilityName("checkBox_AllowAccess");
				this.AddSubview(this._dataSourceAllowAccessItemCell);
			}
			
			this._dataSourceRefreshItemCell = new RPDatasourceRefreshCell(this.ContextId, "datasourceRefreshCell", this._metadataItem, resourceDataSource);
			this.AddSubview(this._dataSourceRefreshItemCell);

			this._dataSourceServerAggregationCell = new RPDatasourceServerAggregationCell(this.ContextId, "datasourceServerAggregationCell", this._metadataItem);
			// Stays hidden until SetProviderMetadata reports that the provider supports
			// server-side aggregation.
			this._dataSourceServerAggregationCell.IsHidden = true;
			this.AddSubview(this._dataSourceServerAggregationCell);

			// Row heights are read from the current theme once, at construction, and reused by
			// every layout pass.
			this._dsih = this.CurrentTheme.ExtraLargeHitSize;
			this._dsrih = this.CurrentTheme.LargeHitSize;
		}

		public void SetExpirationChangedBlock(ExecutionBlock expirationChangedBlock)
		{
			this._dataSourceRefreshItemCell.SetExpirationChangedBlock(expirationChangedBlock);
		}

		public void HideRefreshCell()
		{
			this._dataSourceRefreshItemCell.IsHidden = true;
		}

		public void SetProviderIcon(PathIcon icon)
		{
			this._dataSourceItemCell.SetIcon(icon);
		}

		public void CreateActionButton(PathIcon icon, string label, ExecutionBlock action)
		{
			this._dataSourceItemCell.CreateActionButton(icon, label, action);
		}

		public void ProgressOnRefreshCell(bool show)
		{
			this._dataSourceRefreshItemCell.ToggleLoadingIndicator(show);
		}

		/// <summary>
		/// Fills the refresh row's subtitle by replacing "{0}" in the localized last-sync template
		/// with either the formatted local time or the localized never-synced text. The object must
		/// be a boxed DateTime. It is treated as UTC whatever its stored kind and then converted to
		/// local time.
		/// </summary>
		public void SetLastUpdateDate(object date)
		{
			String lastUpdate = EMLocalizationKeys.LastSync.Localize();
			if(date != null)
			{
				String formatString = EMLocalizationKeys.DisplayDateTimeFormat.Localize();
				DateTime temp = DateTime.SpecifyKind((DateTime)date, DateTimeKind.Utc).ToLocalTime();
				lastUpdate = lastUpdate.Replace("{0}", DateUtility.GetStringForLocalDate(temp, formatString));
			}
			else
			{
				lastUpdate = lastUpdate.Replace("{0}", EMLocalizationKeys.NeverSynced.Localize());
			}

			this._dataSourceRefreshItemCell.SubTextLabel.SetText(lastUpdate);
			// The new subtitle can change what the refresh row shows, so the row is asked to lay
			// itself out again.
			this._dataSourceRefreshItemCell.TriggerSizeChanged();
		}

		/// <summary>
		/// Starts from the data source row height and adds one secondary row height for each
		/// visible optional row, plus a one-unit densified gap after the allow-access row. Example:
		/// with an extra large size of 64, a large size of 44 and all three rows shown, the result
		/// is 64 + (44 + gap) + 44 + 44.
		/// </summary>
		public override double GetCalculatedHeight()
		{
			double h = this._dsih;
			if (this._dataSourceAllowAccessItemCell != null && !this._dataSourceAllowAccessItemCell.IsHidden)
			{
				h += (this._dsrih + UIUtility.Utility().Densify(1));
			}

			if (this._dataSourceRefreshItemCell != null && !this._dataSourceRefreshItemCell.IsHidden)
			{
				h += this._dsrih;
			}

			if (this._dataSourceServerAggregationCell != null && !this._dataSourceServerAggregationCell.IsHidden)
			{
				h += this._dsrih;
			}

			return h;
		}

		/// <summary>
		/// Places the rows top to bottom at full width, advancing y by each row's height. A
		/// one-unit densified gap follows the data source row and the allow-access row, but not the
		/// refresh or aggregation rows. The final y is handed to LayoutBottomArea together with the
		/// full cell size.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			double y = 0;
			this.MeasureView(this._dataSourceItemCell, 0, y, w, this._dsih);
			y += (this._dsih + UIUtility.Utility().Densify(1));

			if (this._dataSourceAllowAccessItemCell != null && !this._dataSourceAllowAccessItemCell.IsHidden)
			{		
				this.MeasureView(this._dataSourceAllowAccessItemCell, 0, y, w, this._dsrih);
				y += (this._dsrih + UIUtility.Utility().Densify(1));
			}

			if (this._dataSourceRefreshItemCell != null && !this._dataSourceRefreshItemCell.IsHidden)
			{
				this.MeasureView(this._dataSourceRefreshItemCell, 0, y, w, this._dsrih);
				y += this._dsrih;
			}

			if (this._dataSourceServerAggregationCell != null && !this._dataSourceServerAggregationCell.IsHidden)
			{
				this.MeasureView(this._dataSourceServerAggregationCell, 0, y, w, this._dsrih);
				y += this._dsrih;
			}

			this.LayoutBottomArea(0, y, w, h);
		}

		/// <summary>
		/// Empty hook for subclasses. y is the bottom of the last visible row, while h is the whole
		/// cell height, not the space that remains.
		/// </summary>
		public virtual void LayoutBottomArea(double x, double y, double w, double h)
		{
		}

		/// <summary>
		/// Shows the aggregation row only when the provider supports server-side aggregation. The
		/// row is marked optional only when both the provider and the metadata item allow it. m
		/// must not be null. The size change lets the new visibility take effect in the layout.
		/// </summary>
		public void SetProviderMetadata(ProviderMetadata m)
		{
			_providerMetadata = m;
			this._dataSourceServerAggregationCell.IsHidden = !m.ServerSideAggregationSupported;
			this._dataSourceServerAggregationCell.IsOptional = m.ServerSideAggregationOptional && this._metadataItem.IsServerSideAggregationOptional;
			this.TriggerSizeChanged();
		}
	}
}
