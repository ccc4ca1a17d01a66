/*
 * Abstract base for setup screens whose source is a URL. It adds a required URL text row and
 * validates input with IsValidUrl, then the subclass's UrlValidation. The Done button and
 * credentials picker are enabled only while a non-empty, valid URL is stored. Edits go straight
 * into the data source's properties under the URL property name. It also keeps a result-type list,
 * auto-detect plus JSON, CSV, TSV, XLS and XLSX extensions, with helpers that subclasses can call
 * to show and record the chosen type.
 */
using System;
using Core.cp;
using Core.cpn;
using Core.gv;
using Core.util;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.UI.Controls;
using Infragistics.ReportPlus.DataLayer.UI.CPN;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public abstract class RPUrlDataSourceViewController : RPBaseDataSourceViewController
	{
		private RPEditorSettingsInfo _serverInfo;
		/// <summary>
		/// Starts true and is set by the validation block; ShouldEnableCredentialsPicker requires
		/// it.
		/// </summary>
		protected bool _isValidURL;
		private CPList _resultTypeList;
		/// <summary>
		/// Null stands for auto-detect; it is read from the source's result-type property when that
		/// property exists.
		/// </summary>
		protected String _resultType;
		/// <summary>
		/// Last URL written to the properties, compared with new input to skip unchanged edits.
		/// </summary>
		private String _urlValue;
		
		/// <summary>
		/// Receives the IsValidUrl result and the URL; its return value becomes _isValidURL.
		/// </summary>
		public abstract bool UrlValidation(bool isValid, String url);
		
		public RPUrlDataSourceViewController(String contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted)
			: base(contextId, dataSource, isEditing, onCompleted)
		{
			this._isValidURL = true;
			this._resultTypeList = new CPList();
			this._resultTypeList.Add(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoDetect));
			this._resultTypeList.Add("." + EngineConstants.ResultTypeJSON);
			this._resultTypeList.Add("." + EngineConstants.ResultTypeCSV);
			this._resultTypeList.Add("." + EngineConstants.ResultTypeTSV);
			this._resultTypeList.Add("." + EngineConstants.ResultTypeXLS);
			this._resultTypeList.Add("." + EngineConstants.ResultTypeXLSX);
			// Without the property, _resultType stays null and SetupResultType shows the
			// auto-detect text.
			if (this._dataSource.Properties.ContainsKey(EngineConstants.ResultTypePropertyName))
			{
				this._resultType = (String)this._dataSource.Properties.GetObjectValue(EngineConstants.ResultTypePropertyName);
			}
		}
		
		protected override AccountMetadata GetDefaultAccountForDatasource()
		{
			return new EmptyAccountMetadata();
		}
		
		protected override void CredentialsRecieved()
		{
			this.EnableDone();
		}
		
		protected override void SetupCredential(RPEditorSettingsInfo info)
		{
			info.AccountProvider = this._dataSource.Provider;
			info.Account = this._account;
			// The picker stays disabled until a non-empty, valid URL is stored.
			info.IsDisabled = !this.ShouldEnableCredentialsPicker();
			info.IsRequired = true;
		}
		
		protected override void SetChildrenItems(CPList items)
		{
			base.SetChildrenItems(items);
			this._serverInfo = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UrlEndpoint, "", RPEditorSettingsDisplayValueType.TextInput, new ObjectBlock((object i) => {
				this.UserUpdatedUrl((RPEditorSettingsInfo)i);
			}), new ObjectBlock((object i) => {
				this.SetupUrl((RPEditorSettingsInfo)i);
			}));
			// IsValidUrl runs first and its result is passed to UrlValidation, so a subclass gets
			// the final say; the credentials picker and Done are re-toggled on every validation.
			this._serverInfo.ValidationBlock = new CancellableStringObjectBlock((String url, object i) => {
				this._isValidURL = NativeStringUtility.IsValidUrl(url);
				this._isValidURL = this.UrlValidation(this._isValidURL, url);
				this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), (RPEditorSettingsInfo)i);
				return this._isValidURL;
			});
			this._serverInfo.ValidationErrorMsg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidDsUrl);
			// The %@ in the error text is replaced with the localized provider name.
			this._serverInfo.ValidationErrorMsg = this._serverInfo.ValidationErrorMsg.Replace("%@", NativeEMLocalizeUtil.Localize(this._dataSource.Provider));
			items.Add(this._serverInfo);
		}
		
		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			// When editing an existing source, Done is enabled at once rather than waiting for an
			// edit or validation.
			if (this._isEditing)
			{
				this.EnableDone();
			}
		}
		
		protected virtual void UserUpdatedUrl(RPEditorSettingsInfo info)
		{
			bool changed = false;
			// Each edit starts out as valid; the validation block is what clears the flag.
			this._isValidURL = true;
			// Clearing the field removes the stored URL only if one was set; clearing an already
			// empty field changes nothing.
			if (info.DisplayString == null || info.DisplayString.Equals(""))
			{
				if (this._urlValue != null && !this._urlValue.Equals(""))
				{
					this._dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, null);
					this._urlValue = null;
					changed = true;
				}
			}
			else if (!info.DisplayString.Equals(this._urlValue))
			{
				if (!NativeStringUtility.StartsWith(info.DisplayString, "http://") && !NativeStringUtility.StartsWith(info.DisplayString, "https://"))
				{
					info.DisplayString = "http://" + info.DisplayString;
				}
				this._dataSource.Properties.SetObjectValue(EngineConstants.UrlPropertyName, info.DisplayString);
				this._urlValue = info.DisplayString;
				changed = true;
			}
			// The picker and Done are re-toggled only when the stored URL actually changed.
			if (changed)
			{
				this.ToggleCredentialsPicker(this.ShouldEnableCredentialsPicker(), info);
			}
		}
		
		protected virtual void SetupUrl(RPEditorSettingsInfo info)
		{
			Object v = this._dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
			// _urlValue is empty rather than null when no URL is stored, so the first non-empty
			// entry always counts as a change.
			this._urlValue = "";
			if (v != null)
			{
				this._urlValue = (String)v;
				info.DisplayString = this._urlValue;
			}
			info.PreventInputSpaces = true;
			info.IsRequired = true;
			info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UrlEndpointHint);
			info.AccessibilityName = "textField_UrlEndpoint";
			// The secondary action runs the same update as a normal edit.
			info.SecondaryActionBlock = new ObjectBlock((object o) => {
				this.UserUpdatedUrl((RPEditorSettingsInfo)o);
			});
		}
		
		protected override void ToggleCredentialsPicker(bool enabled, RPEditorSettingsInfo info)
		{
			base.ToggleCredentialsPicker(enabled, info);
			// Done follows the credentials picker and is enabled exactly when the picker is.
			if (enabled)
			{
				this.EnableDone();
			}
			else
			{
				this.DisableDone();
			}
		}
		
		protected override bool ShouldEnableCredentialsPicker()
		{
			if (this._dataSource.Properties.ContainsKey(EngineConstants.UrlPropertyName))
			{
				String url = (String)this._dataSource.Properties.GetObjectValue(EngineConstants.UrlPropertyName);
				return url != null && !url.Equals("") && this._isValidURL;
			}
			return false;
		}
		
		protected void SelectResultType(RPEditorSettingsBaseCell cell)
		{
			CPList all = new CPList();
			for (int i = 0; i < this._resultTypeList.Count; i++)
			{
				String t = (String)this._resultTypeList[i];
				// An item is checked when its text equals _resultType, so while _resultType is
				// null no item is checked, auto-detect included.
				all.Add(new CPPopupListItem(this.ContextId, null, 0, t, t.Equals(this._resultType), t, new CancellableObjectBlock((object obj) => {
					// Picking auto-detect stores its localized text rather than null.
					this._resultType = (String)obj;
					RPEditorSettingsInfo data = (RPEditorSettingsInfo)cell.Data;
					data.DisplayString = this._resultType;
					cell.Data = data;
					return true;
				})));
			}
			cell.ShowCellPopup(all);
		}
		
		protected void SetupResultType(RPEditorSettingsInfo info)
		{
			// Null shows the localized auto-detect text; any other value is shown as stored.
			info.DisplayString = this._resultType == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoDetect) : this._resultType;
		}
	}
}
