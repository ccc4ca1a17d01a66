/*
 * Drives the Dynamics CRM connection form on top of the SQL data source form, with a URL field in
 * place of host and port. The entered URL is stored in the data source properties and mirrored in
 * _urlValue. When WebResourceUtils.IsDynamicsOnline reports that URL as online, the organization
 * comes from the first child of the metadata root and the organization list is skipped; otherwise
 * the user must pick an organization before Done is enabled. The chosen organization's Id is
 * written under EngineConstants.OrgPropertyName. DynamicsCrmDataSourceDSH marks the organization
 * header as required for non-online URLs.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Providers.WebResource;

namespace Infragistics
{
	public class RPDynamicsCrmDataSourceViewController : RPSqlDataSourceViewController
	{
		/// <summary>
		/// Public constant for an organization item type; nothing in the shown code reads it.
		/// </summary>
		public static String DynamicsOrganizationItemType = "TYPE-ORGANIZATION";

		/// <summary>
		/// Result of the latest URL check, updated by the field's validation block and by
		/// ShouldEnableCredentialsPicker.
		/// </summary>
		protected Boolean _isValidURL;
		/// <summary>
		/// Last URL taken from the field: "" after SetupUrl finds no stored URL, and null after the
		/// user clears a URL.
		/// </summary>
		private string _urlValue;

		public RPDynamicsCrmDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
		{
			_isValidURL = true;
		}

		protected override void GetMetadataItem(ObjectBlock successHandler)
		{
			// For an online URL, the organization is the first child of the metadata root, so the
			// user never sees a list. Otherwise the base lookup runs.
			if (WebResourceUtils.IsDynamicsOnline(_urlValue))
			{
				MetadataClient.GetRoot(DataSource, new ObjectBlock(delegate (Object metadata)
				{
					MetadataItem metadataItem = (MetadataItem)metadata;
					MetadataClient.GetChildren(DataSource, metadataItem, new ObjectBlock(delegate (Object items)
					{
						// No organization for the online URL: progress is hidden and an error is
						// shown, and successHandler is not called.
						if (items == null || ((CPList)items).Count == 0)
						{
							HideProgress();
							CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
							NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DynamicsCrmOrganizationNotFound), null,
							NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
							return;
						}
						// Only the first child is used; any further organizations are ignored.
						successHandler((MetadataItem)((CPList)items)[0]);
					}), new ObjectBlock(delegate (Object data)
					{
						HideProgress();
						CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
						((ReportPlusError)data).ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
					})
					);
				}), null);
			}
			else
			{
				base.GetMetadataItem(successHandler);
			}
		}

		public override MetadataItem SelectedMetadataItem
		{
			get
			{
				return _selectedMetadataItem;
			}
			set
			{
				_selectedMetadataItem = value;
				// Clearing the selection removes the organization property. Done is disabled only
				// for non-online URLs, because online URLs need no chosen organization.
				if (_selectedMetadataItem == null)
				{
					DataSource.Properties.SetObjectValue(EngineConstants.OrgPropertyName, null);

					if (!WebResourceUtils.IsDynamicsOnline((String)DataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName)))
					{
						DisableDone();
					}
					SetDatabases(null);
				}
				else
				{
					// The organization is saved by its Id, while its display name becomes the
					// description.
					DataSource.Properties.SetObjectValue(EngineConstants.OrgPropertyName, _selectedMetadataItem.Id);
					UpdateDescription(_selectedMetadataItem.DisplayName);
					EnableDone();
				}
			}
		}

		public override String GetDbPropertyName()
		{
			return EngineConstants.OrgPropertyName;
		}

		protected override DataSourceBaseDSH GetDataSourceDSH()
		{
			return new DynamicsCrmDataSourceDSH(ContextId, DataSource, FilterSubItemsBlock);
		}

		protected override void CredentialsRecieved()
		{
			// Non-online URLs follow the base credentials flow, and Done stays off until an
			// organization is picked.
			if (!WebResourceUtils.IsDynamicsOnline((String)DataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName)))
			{
				base.CredentialsRecieved();
				if (SelectedMetadataItem == null)
				{
					DisableDone();
				}
			}
			else
			{
				// Online: the selection is cleared first, which leaves Done untouched for online
				// URLs, and then Done is enabled since no organization choice is needed.
				SelectedMetadataItem = null;
				EnableDone();
			}
		}

		protected override string GetDbLocalizationKey()
		{
			return EMLocalizationKeys.GetOrganizations;
		}

		protected override string GetDbLoadingLocalizationKey()
		{
			return EMLocalizationKeys.LoadingOrganizations;
		}

		protected override Boolean SkipGetDatabases()
		{
			// Online URLs skip the organization list because GetMetadataItem finds the
			// organization itself.
			return WebResourceUtils.IsDynamicsOnline(_urlValue);
		}

		protected override PathIcon GetDatabaseItemIcon
		{
			get { return EMIcons.Icons().GetOrganizationIcon(); }
		}

		protected override void SetChildrenItems(CPList items)
		{
			// The URL field is appended after the base items, so it follows them in the form.
			base.SetChildrenItems(items);

			// The first block handles user edits (UserUpdatedUrl); the second fills the field
			// initially (SetupUrl).
			RPEditorSettingsInfo urlSetting = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.DynamicsCrmUrl, "", RPEditorSettingsDisplayValueType.TextInput,
			new ObjectBlock(delegate (Object i)
			{
				UserUpdatedUrl((RPEditorSettingsInfo)i);
			}),
			new ObjectBlock(delegate (Object i)
			{
				SetupUrl((RPEditorSettingsInfo)i);
			}));

			urlSetting.ValidationBlock = new CancellableStringObjectBlock(delegate (String url, Object o)
			{
				// Validation also records its result in _isValidURL, so the flag follows the
				// latest typed value.
				_isValidURL = NativeStringUtility.IsValidUrl(url);
				return _isValidURL;
			});
			urlSetting.ValidationErrorMsg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidDsUrl);
			// The localized message has a "%@" placeholder that is replaced with the localized
			// product name.
			urlSetting.ValidationErrorMsg = urlSetting.ValidationErrorMsg.Replace("%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DynamicsCRM));

			items.Add(urlSetting);
		}

		protected virtual void UserUpdatedUrl(RPEditorSettingsInfo info)
		{
			Boolean anheadedAndMadeModificationsToUrl = false;
			// An empty field only counts as a change when a URL was set before; clearing an
			// already empty field does nothing.
			if (info.DisplayString == null || info.DisplayString.Equals(""))
			{
				if (_urlValue != null && !_urlValue.Equals(""))
				{
					// The property, the cached value and the selected organization are all
					// cleared, because an organization belongs to a particular URL.
					_dataSource.Properties.RemoveKey(EngineConstants.UrlPropertyName);
					_urlValue = null;
					SelectedMetadataItem = null;
					anheadedAndMadeModificationsToUrl = true;
				}
			}
			else if (!info.DisplayString.Equals(_urlValue))
			{
				// A new non-empty value is stored; retyping the current value (e.g. "a" → "a") is
				// not a change.
				_dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, info.DisplayString);
				_urlValue = info.DisplayString;
				anheadedAndMadeModificationsToUrl = true;
			}
			// Only real changes refresh the credentials picker and report changed server settings.
			if (anheadedAndMadeModificationsToUrl)
			{
				ToggleCredentialsPicker(ShouldEnableCredentialsPicker(), info);
				DataSourceServerSettingsChanged();
			}
		}

		private void SetupUrl(RPEditorSettingsInfo info)
		{
			Object url = _dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
			// Reset first, so without a stored URL the cache is "" rather than left from an
			// earlier value.
			_urlValue = "";
			if (url != null)
			{
				// A stored URL means an existing connection is being edited, which switches
				// HeaderTitle to the edit text.
				_isEditing = true;
				_urlValue = (String)url;				
				info.DisplayString = _urlValue;
			}
			info.PreventInputSpaces = true;
			info.IsRequired = true;
			info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DynamicsCrmUrlHint);
			info.AccessibilityName = "textField_DataSourceHost";
		}

		public override String HeaderTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditDynamicsCRM : EMLocalizationKeys.AddNewDynamicsCRM);
			}
		}

		public override String HeaderSubTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureCRMConnection);
			}
		}

		protected override bool ShouldEnableCredentialsPicker()
		{
			// The picker is enabled only for a stored URL that is non-null, non-empty and passes
			// IsValidUrl. Calling this also refreshes _isValidURL.
			if (_dataSource.Properties.ContainsKey(EngineConstants.UrlPropertyName))
			{
				string url = (String)_dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
				_isValidURL = NativeStringUtility.IsValidUrl(url);
				return ((url != null) && (!url.Equals("")) && _isValidURL);
			}
			return false;
		}

		protected override String DatabaseSectionTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DynamicsCRMOrganization);
			}
		}

		/// <summary>
		/// The connection is given by the URL field, so no host property is reported.
		/// </summary>
		protected override Boolean HasHostProperty
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Likewise, no separate port property is reported.
		/// </summary>
		protected override Boolean HasPortProperty
		{
			get
			{
				return false;
			}
		}

		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.MicrosoftCRM);
		}
	}

	/// <summary>
	/// Builds the organization section header for the Dynamics form and reads the URL from the data
	/// source each time it draws.
	/// </summary>
	public class DynamicsCrmDataSourceDSH : SqlDataSourceDSH
	{
		private BaseDataSource _dataSource;

		public DynamicsCrmDataSourceDSH(String contextId, BaseDataSource dataSource, ObjectBlock searchBlock) : base(contextId, searchBlock)
		{
			_dataSource = dataSource;
		}

		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			// Header cells are reused by identifier and created only when none is available.
			RPGridViewRequiredSectionHeaderCell cell = (RPGridViewRequiredSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("sectionHeader");
			if (cell == null)
			{
				cell = new RPGridViewRequiredSectionHeaderCell(ContextId, "sectionHeader");
			}

			// If it's online then the organization already was chosen, 
			// so we don't need to display it as required
			if (!WebResourceUtils.IsDynamicsOnline((String)_dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName)))
			{
				// IsRequired is only set to true here and never reset, so a reused cell keeps
				// whatever value it already had.
				cell.IsRequired = true;
			}

			cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DynamicsCRMOrganization));
			return cell;
		}
	}
}
