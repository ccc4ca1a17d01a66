using System;
using System.Collections.Generic;
using System.Linq;

using System.Runtime.CompilerServices;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
	public class RPSalesforceMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
	{
		private String _selectedGroup;

		private Boolean _isEditingInit;

		private static CPList _popularObjectsNames;

		static RPSalesforceMetadataBrowserViewController()
		{
			_popularObjectsNames = new CPList();
			_popularObjectsNames.Add("opportunity");
			_popularObjectsNames.Add("lead");
			_popularObjectsNames.Add("task");
			_popularObjectsNames.Add("account");
			_popularObjectsNames.Add("contact");
			_popularObjectsNames.Add("campaign");
			_popularObjectsNames.Add("case");
		}

        public RPSalesforceMetadataBrowserViewController(IDataClientFactory dataClientFactory ,String contextId, BaseDataSource resourceSource, MetadataItem metadataItem, Boolean isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
			: base(dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
		{
			_isEditingInit = isEditing;
			_selectedGroup = GetItemGroup(metadataItem);
			_groups = new CPDictionary();
		}
		
		private String GetItemGroup(MetadataItem metadataItem)
		{
			if (metadataItem.DataSourceItem != null)
			{
				if ((metadataItem.DataSourceItem.Properties.ContainsKey("IsReport") ? metadataItem.DataSourceItem.Properties.GetBoolValue("IsReport") : false))
				{
					return SalesForceProviderModel.SalesForceAllReportsGroupId;
				}
				String itemId = metadataItem.DataSourceItem.Id.ToLowerInvariant();
				if (_popularObjectsNames.Contains(itemId))
				{
					return SalesForceProviderModel.SalesForceEntitiesGroupId;
				}
				return SalesForceProviderModel.SalesForceAllEntitiesGroupId;
			}
			return SalesForceProviderModel.SalesForceAllReportsGroupId;
		}

		private DataSourceItemMetadata _selectedMetadataItem;

		public DataSourceItemMetadata SelectedMetadataItem
		{
			get
			{
				return _selectedMetadataItem;
			}
			set
			{
				_selectedMetadataItem = value;
				if (_selectedMetadataItem == null)
				{
					DisableDone();
				}
				else
				{
					EnableDone();
				}
			}
		}
		
		/**
		 * @Override
		 */
		public override string ScreenTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);
			}
		}
		
		/**
		 * @Override
		 */
		public override String PreviewTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData);
			}
		}
		
		/**
		 * @Override
		 */
		public override PathIcon PreviewTitleIcon
		{
			get
			{
				return EMContentIcons.Icons ().GetDataTableIcon();
			}
		}

		private CPGridViewCellBase CreateCell(String identifier)
		{
            return new RPGridViewRadioButtonCell(ContextId, identifier);
		}

		public void CellClicked(CPGridViewCellBase cell)
		{
			DataSourceItemMetadata metadataItem = (DataSourceItemMetadata) cell.Data;
			if (SelectedMetadataItem != metadataItem)
			{
				SelectedMetadataItem = metadataItem;
			}
		}

		/**
		 * @Override
		 */
		protected override Boolean IsMetadataItemSelected(MetadataItem metadataItem)
		{
            MetadataItem item = SelectedMetadataItem != null ? SelectedMetadataItem : MetadataItem;
            if (item.DataSourceItem == null)
			{
				return false;
			}
            return metadataItem.DataSourceItem.Id == item.DataSourceItem.Id;
		}

		public void CellDataSet(CPGridViewCellBase c)
		{
			DataSourceItemMetadata metadataItem = (DataSourceItemMetadata) c.Data;
            RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell)c;
            Boolean isItemSelected = IsMetadataItemSelected(metadataItem);

			if (SelectedMetadataItem == null && isItemSelected)
			{
				SelectedMetadataItem = metadataItem;
			}

			cell.TextLabel.SetText(metadataItem.DisplayName);
			cell.SetSelected(isItemSelected, false);
			cell.SetIconOutline(false);

			if (metadataItem.IconId.Equals("Report"))
			{
				cell.SetIcon(EMIcons.Icons().GetReportIcon());
			}
			else if (metadataItem.Id.Equals("Case"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmCasesIcon());
			}
			else if (metadataItem.Id.Equals("Lead"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmLeadsIcon());
			}
			else if (metadataItem.Id.Equals("Opportunity"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmOpportunitiesIcon());
			}
			else if (metadataItem.Id.Equals("Account"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmAccountsIcon());
			}
			else if (metadataItem.Id.Equals("Campaign"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmCampaignsIcon());
			}
			else if (metadataItem.Id.Equals("Contact"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmContactsIcon());
			}
			else if (metadataItem.Id.Equals("Task"))
			{
				cell.SetIcon(EMIcons.Icons().GetCrmTasksIcon());
			}
			else
			{
				cell.SetIcon(EMContentIcons.Icons().GetDataTableIcon());
				cell.SetIconOutline(true);
			}

			if (metadataItem != null)
			{
				UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", metadataItem.DisplayName);
			}

			cell.SetOverflowVisiblity(false);
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		/**
		 * @Override
		 */
		protected override TabularDataSpec GetDataSpec()
		{
			return null;
		}

		/**
		 * @Override
		 */
		protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
		{
            return new SalesforceMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, delegate(String identifier)
			{
				return CreateCell(identifier);
			}), MetadataItem, ResourceSource, delegate(Object g)
			{
				if (_selectedGroup.Equals((String) g))
				{
					return;
				}
				_selectedGroup = (String) g;
					
				LoadGroups(_selectedGroup);

			}, MetadataFilteredBlock, _changeDataSourceClicked);
		}

		/**
		 * @Override
		 */
		public override void ViewDidAppear(Boolean animated)
		{
			base.ViewDidAppear(animated);

			LoadGroups(_selectedGroup);
		}

		public void LoadGroups(String group)
		{
			ShowInitLoadingProgress();

			if (group == SalesForceProviderModel.SalesForceEntitiesGroupId)
			{
				MetadataItem.ItemType = SalesForceProviderModel.SalesForceEntityItemType;

				_currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, delegate(Object r)
				{
					if (!IsRequestCancelled())
					{
						MetadataItem.GroupId = SalesForceProviderModel.SalesForceEntitiesGroupId;
						ProcessMetadataChildren((CPList) r);
					}
				}, delegate(Object e)
				{
					if (!IsRequestCancelled())
					{
						ProgressHelper.HideProgress(View);
						DisplayError((ReportPlusError)e);
					}
				});
			}
			else if (group == SalesForceProviderModel.SalesForceAllEntitiesGroupId)
			{
				MetadataItem.ItemType = SalesForceProviderModel.SalesForceAllEntityItemType;

				if (NativeDictionaryUtility.ContainsKey(_groups, SalesForceProviderModel.SalesForceAllEntitiesGroupId))
				{
					ProgressHelper.HideProgress(View);
					DisplayGroup(group);
					if (_filterText != null && _filterText.Length > 0)
					{
						FilterItems(false);
					}
				}
				else
				{
					_currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, delegate(Object r)
					{
						if (!IsRequestCancelled())
						{
							MetadataItem.GroupId = SalesForceProviderModel.SalesForceAllEntitiesGroupId;
							ProcessMetadataChildren((CPList) r);
							if (_filterText != null && _filterText.Length > 0)
							{
								FilterItems(false);
							}
						}
					}, delegate(Object e)
					{
						if (!IsRequestCancelled())
						{
							ProgressHelper.HideProgress(View);
							DisplayError((ReportPlusError)e);
						}
					});
				}
			}
			else if (group == SalesForceProviderModel.SalesForceAllReportsGroupId)
			{
				MetadataItem.ItemType = SalesForceProviderModel.SalesForceReportItemType;
				_currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, delegate(Object r)
				{
					if (!IsRequestCancelled())
					{
						MetadataItem.GroupId = SalesForceProviderModel.SalesForceAllReportsGroupId;
						ProcessMetadataChildren((CPList) r);
					}
				}, delegate(Object e)
				{
					if (!IsRequestCancelled())
					{
						ProgressHelper.HideProgress(View);
						DisplayError((ReportPlusError)e);
					}
				});
			}
		}

		private void ProcessMetadataChildren(CPList items)
		{
			ProgressHelper.HideProgress(View);

			String currentGroup = null;

			for (Int32 i = 0; i < items.Count; i++)
			{
				DataSourceItemMetadata metadataItem = new DataSourceItemMetadata((MetadataItem) items[i]);
				currentGroup = metadataItem.GroupId;

				CPList groupItems = null;

				if (!NativeDictionaryUtility.ContainsKey(_groups, currentGroup))
				{
					groupItems = new CPList();
					_groups[currentGroup] = groupItems;
				}
				else
				{
					groupItems = (CPList) _groups[currentGroup];
				}

				if (groupItems.Count == items.Count && i == 0)
				{
					break;
				}

				groupItems.Add(metadataItem);
			}

			if (_isEditingInit)
			{
				_isEditingInit = false;
				ShowParameters(MetadataItem, true, _dataSourceItemSelected, false, delegate()
				{
					DisplayGroup(_selectedGroup);
				});
			}
			else
			{
				DisplayGroup(_selectedGroup);
			}
		}

		public void DisplayGroup(String group)
		{
			SalesforceMetadataBrowserDSH salesforceDSH = (SalesforceMetadataBrowserDSH) _dsh;
			salesforceDSH.AlwaysDisplaySectionHeaders = true;

			salesforceDSH.Groups = _groups;
			salesforceDSH.SelectedGroup = _selectedGroup;

			if (NativeDictionaryUtility.ContainsKey(_groups, group))
			{
				_dsh.Data = (CPList) _groups[group];
			}

			_grid.UpdateData(true);
		}

		/**
		 * @Override
		 */
		protected override BaseDataSourceItem GetSelectedDataSourceItem()
		{
			MetadataItem item = SelectedMetadataItem == null ? MetadataItem : SelectedMetadataItem;
			if (item.DataSourceItem.DataSourceId == null)
			{
				item.DataSourceItem.DataSourceId = item.DataSource.Id;
			}
			return item.DataSourceItem;
		}

		/**
		 * @Override
		 */
		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Salesforce);
		}

		private void ShowParameters(MetadataItem metadataItem, Boolean isEditing, ObjectBlock dataSourceItemSelected, Boolean loadDefaultParamsValue, ExecutionBlock noParamsBlock)
		{
			if (metadataItem.ItemType == SalesForceProviderModel.SalesForceReportItemType)
			{
				ShowInitLoadingProgress();

				MetadataClient.GetParameters(metadataItem.DataSource, metadataItem, delegate(Object r)
				{
					ProgressHelper.HideProgress(View);

					CPList parameters = (CPList) r;

					if (parameters == null || parameters.Count == 0)
					{
						noParamsBlock();
						return;
					}

                    var page = new RPSalesForceReportParametersViewController(dataClientFactory, ContextId, metadataItem.DataSource, metadataItem, parameters, isEditing, dataSourceItemSelected, loadDefaultParamsValue);
					NavigationController.PushViewController(page, true);
				}, delegate(Object e)
				{
					ProgressHelper.HideProgress(View);
					DisableDone();
					DisplayError((ReportPlusError)e);
				});
			}
			else
			{
				noParamsBlock();
			}
		}

		/**
		 * @Override
		 */
		protected override void DatasourceItemSelected()
		{
			MetadataItem metadataItem = SelectedMetadataItem == null ? MetadataItem : SelectedMetadataItem;
			metadataItem.Expiration = MetadataItem.Expiration;
			ShowParameters(metadataItem, _isEditing, _dataSourceItemSelected, true, delegate()
			{
				BaseDataSourceItemSelected();
			});
		}

		private void BaseDataSourceItemSelected()
		{
			base.DatasourceItemSelected();
		}

		private void DisplayError(ReportPlusError e)
		{
			CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), e.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
		}
	}


	public class SalesforceMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
	{
        public SalesforceMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked)
			: base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
		{
		}
		protected override CPDictionary GetDisplayGroups()
		{
			CPDictionary displayGroups = new CPDictionary();
			displayGroups[SalesForceProviderModel.SalesForceAllReportsGroupId] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesforceAllReports);
			displayGroups[SalesForceProviderModel.SalesForceEntitiesGroupId] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesforceCommonObjects);
			displayGroups[SalesForceProviderModel.SalesForceAllEntitiesGroupId] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesforceAllObjects);
			return displayGroups;
		}

		protected override CPList GetOrderedKeys(CPDictionary groups)
		{
			CPList orderedKeys = new CPList();
			orderedKeys.Add(SalesForceProviderModel.SalesForceAllReportsGroupId);
			orderedKeys.Add(SalesForceProviderModel.SalesForceEntitiesGroupId);
			orderedKeys.Add(SalesForceProviderModel.SalesForceAllEntitiesGroupId);
			return orderedKeys;
		}

		protected override String GetSetupDescription()
		{
			return EMLocalizationKeys.SetupData;
		}
	}

	public class RPSalesForceReportParametersViewController : RPDataSourceParametersViewController
	{
		private const String StandardDateFilterParamName = "standardDateFilter";
		
		private NativeTypedDictionary _dsiParameters;

		public RPSalesForceReportParametersViewController(IDataClientFactory dataClientFactory,String contextId, BaseDataSource dataSource, MetadataItem metadataItem, CPList parameters, Boolean isEditing, ObjectBlock dataSourceItemSelected, Boolean loadDefaultParamsValue) : base(dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected)
		{
			_dsiParameters = new NativeTypedDictionary();

			if (loadDefaultParamsValue)
			{
				for (Int32 i = 0; i < parameters.Count; i++)
				{
					PropertyDescriptor pd = (PropertyDescriptor) parameters[i];
					SetDataSourceItemParameterValue(pd, pd.DefaultValue);
				}
			}
			else
			{
				for (Int32 i = 0; i < parameters.Count; i++)
				{
					String paramName = ((PropertyDescriptor) parameters[i]).Name;
					if (MetadataItem.DataSourceItem.Parameters.ContainsKey(paramName))
					{
						Object parameterValue = MetadataItem.DataSourceItem.Parameters.GetObjectValue(paramName);
						_dsiParameters.SetObjectValue(paramName, parameterValue);
					}
				}
			}
		}
		
		/**
		 * @Override
		 */
		public override String PreviewTitle
		{
			get
			{
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SalesForceReportPreview);
			}
		}
		
		/**
		 * @Override
		 */
		public override PathIcon PreviewTitleIcon
		{
			get
			{
                return EMContentIcons.Icons().GetDataTableIcon ();
			}
		}
		
		/**
		 * @Override
		 */
		protected override TabularDataSpec GetDataSpec()
		{
			if (MetadataItem is DataSourceItemMetadata)
			{
				return (TabularDataSpec) ((DataSourceItemMetadata) MetadataItem).DataSpec;
			}
			else
			{
				return null;
			}
		}

		/**
		 * @Override
		 */
		protected override RPParametersDSH GetParametersMetadataDSH()
		{
            return new RPSalesForceReportParametersDSH(MetadataItem, new CPGridViewColumnDefinition(ContextId, this, null), delegate(){ParameterChanged();}, delegate()
			{
				RPPreviewDataViewController dataPreview = new RPPreviewDataViewController(dataClientFactory, ContextId, MetadataItem, ResourceSource, PreviewTitle, PreviewTitleIcon, delegate(Object r)
				{
					CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);
					_grid.UpdateData(true);
				}, null);
				_previewPopupId = CPPopupManager.ShowModalDialog(View, dataPreview, false);

			});
		}

		protected override CPList CreateCellInfoForParameters(CPList parameters)
		{	
            CPList cellInfo = new CPList();

			for (Int32 i = 0; i < parameters.Count; i++)
			{
				PropertyDescriptor pd = (PropertyDescriptor) parameters[i];				
				RPEditorSettingsInfo info = null;
				
				if (pd.ValidValues != null && pd.ValidValues.Count > 0)
				{
					info = RPEditorSettingsInfo.CreateProperty(pd.Name, "", RPEditorSettingsDisplayValueType.String,  delegate(Object c)
					{
						ShowValidValues((RPEditorSettingsBaseCell) c);
					}, null);

                    info.DisplayObject = pd;
                    info.DisplayNameLocalizationKey = pd.Description;
                    info.IsRequired = pd.IsRequired;
					
					if (_dsiParameters.ContainsKey(pd.Name))
					{
						Object value = _dsiParameters.GetObjectValue(pd.Name);
						info.DisplayStringValue = GetLabelForValue(pd, value);
					}
					
                    cellInfo.Add(info);
				}
			}

            return cellInfo;
		}
		
		String GetLabelForValue(PropertyDescriptor pd, Object value)
		{
			String keyName = null;
			
			if (pd.Name == StandardDateFilterParamName)
			{
				keyName = (String) ((Dictionary<string, object>)value)["durationValue"];	
			}
			else
			{
				keyName = (String) value;
			}
			
			for (Int32 i = 0; i < pd.ValidValues.Count; i++)
			{
				ValueDescriptor valDescriptor = (ValueDescriptor) pd.ValidValues[i];
    			if (valDescriptor.Value.Equals(keyName))
    			{
    				return valDescriptor.Label;
    			}
			}
			
			return null;
		}

		/**
		 * @Override
		 */
		protected override void ShowValidValues(RPEditorSettingsBaseCell cell)
		{
			CPList items = new CPList();
			
			RPEditorSettingsInfo info = (RPEditorSettingsInfo) cell.Data;
			PropertyDescriptor pd = (PropertyDescriptor) info.DisplayObject;
			
			for (Int32 i = 0; i < pd.ValidValues.Count; i++)
			{
				ValueDescriptor value = (ValueDescriptor ) pd.ValidValues[i];
				items.Add(CreateParameterItem(info, cell, value));
			}
			
			cell.ShowCellPopup(items);
		}
		
		CPPopupListItem CreateParameterItem(RPEditorSettingsInfo settingsInfo, RPEditorSettingsBaseCell cell, ValueDescriptor value)
		{
			CancellableObjectBlock eventBlock = new CancellableObjectBlock(delegate(Object p)
			{					
				ValueDescriptor vDesc = (ValueDescriptor) p;
				UpdateParameterCellValue(settingsInfo, cell, vDesc);
                ParameterChanged();
					
				return true;
			});
				
			Boolean isSelected = settingsInfo.DisplayStringValue != null && settingsInfo.DisplayStringValue.Equals(value.Label);	
			return new CPPopupListItem(ContextId, null, 0, value.Label, isSelected, value, eventBlock, true);
		}
		
		void UpdateParameterCellValue(RPEditorSettingsInfo settingsInfo, RPEditorSettingsBaseCell cell, ValueDescriptor value)
		{
			PropertyDescriptor pd = (PropertyDescriptor) settingsInfo.DisplayObject;
			SetDataSourceItemParameterValue(pd, value.Value);
			
			settingsInfo.DisplayStringValue = value.Label;
			_grid.RefreshVisibleCells(false);					
		}
	
		private void SetDataSourceItemParameterValue(PropertyDescriptor pd, Object value)
		{
			if (pd.Name == StandardDateFilterParamName)
			{
				NativeTypedDictionary standardDateParameters = new NativeTypedDictionary();
				standardDateParameters.SetObjectValue("column", pd.Properties.GetObjectValue("column"));
				standardDateParameters.SetObjectValue("durationValue", (String)value);
					
				_dsiParameters.SetObjectValue(pd.Name, (Dictionary<string, object>) standardDateParameters.GetValuesDictionary());
			}					
			else
			{
				_dsiParameters.SetObjectValue(pd.Name, value);	
			}
		}

		/**
		 * @Override
		 */
		protected override Boolean IsMissingParameter()
		{
			Boolean isMissingParameter = false;
			
			for (Int32 i = 0; i < _parameters.Count; i++)
			{
				PropertyDescriptor parameter = (PropertyDescriptor) _parameters[i];
				
                if (parameter.IsRequired && !_dsiParameters.ContainsKey(parameter.Name))
				{
					isMissingParameter = true;
					break;
				}
			}
			
			return isMissingParameter;
		}

		/**
		 * @Override
		 */
		protected override void DatasourceItemSelected()
		{
			List<string> keys = _dsiParameters.GetAllKeys();
			for (Int32 i = 0; i < keys.Count; i++)
			{
				String key = keys[i];
				Object value = _dsiParameters.GetObjectValue(key);
				MetadataItem.DataSourceItem.Parameters.SetObjectValue(key, value);
			}

			base.DatasourceItemSelected();
		}
	}

	public class SalesForceUI : IProviderUI
    {
        private string _contextId;

        public SalesForceUI(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId { get { return _contextId; } }

        public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
        {
            return null;
        }

        public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
        {
            return new RPSalesforceMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
        }
    }

    public class RPSharePointDataSourceViewController : RPBaseDataSourceViewController, CPGridViewCellSetupDelegate
	{
		public static String LoginToO365 = "LoginToO365";

        public RPSharePointDataSourceViewController(String contextId, BaseDataSource dataSource, Boolean isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
		{
		}

		/**
		 * @Override
		 */
		public override void ActionOccurred(object sender, object data)
		{
			base.ActionOccurred(sender, data);
			
			if ((string)sender == LoginToO365)
			{
				_onCompleted(ProviderKeys.SharepointProviderKey);
			}
		}
		
		/**
		 * @Override
		 */
		protected override void CredentialsRecieved()
		{
			EnableDone();
		}

		private CPGridViewCellBase CreateCell(String identifier)
		{
			return new CPGridViewCellBase(ContextId, identifier);
		}

		public void CellClicked(CPGridViewCellBase cell)
		{
		}

		public void CellDataSet(CPGridViewCellBase cell)
		{
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		/**
		 * @Override
		 */
		public override String HeaderTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditSharePoint : EMLocalizationKeys.AddNewSharePoint);
			}
		}
		
		/**
		 * @Override
		 */
		public override String HeaderSubTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureYourConnection);
			}
		}

		protected override Boolean ShouldEnableCredentialsPicker()
		{
			if (_dataSource.Properties.ContainsKey(EngineConstants.UrlPropertyName))
			{
				String connectionProperty = (String)_dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
				return connectionProperty != null && !connectionProperty.Equals("");
			}
			else
			{
				return false;
			}
		}

		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.SharePoint);
		}
	}
}
