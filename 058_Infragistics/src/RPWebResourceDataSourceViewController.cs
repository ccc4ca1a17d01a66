/*
 * Form for adding or editing a web resource data source, built on the URL form. It adds a Result
 * type row. When Done is pressed, the chosen result type is written into the data source
 * properties, or the property is removed for auto-detect. When a new resource's URL passes
 * validation and the description is still the default, the description is taken from the URL's
 * file name.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPWebResourceDataSourceViewController : RPUrlDataSourceViewController
    {
        public RPWebResourceDataSourceViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
        }

        protected override void DoneButtonPressed()
        {
            //Setting Property result type
            if (_resultType == null || _resultType.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AutoDetect)))
            {
                if (_dataSource.Properties.ContainsKey(EngineConstants.ResultTypePropertyName))
                {
                    _dataSource.Properties.RemoveKey(EngineConstants.ResultTypePropertyName);
                }
            }
            else 
            {
                _dataSource.Properties.SetObjectValue(EngineConstants.ResultTypePropertyName, _resultType);
            }
            // Runs after the property update, so the base completion sees the final properties.
            base.DoneButtonPressed();
        }

        protected override void SetChildrenItems(CPList items)
		{
			base.SetChildrenItems(items);
			// The Result type row goes after the base rows; its select and setup callbacks handle
			// choosing and showing the value.
			items.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ResultType), "",
									   RPEditorSettingsDisplayValueType.String,
									   (obj) => SelectResultType((RPEditorSettingsStringCell)obj),
									   (obj) => SetupResultType((RPEditorSettingsInfo)obj)));
        }


        public override string HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.EditWebResource : EMLocalizationKeys.AddNewWebResource);
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureResource);
            }
        }

        public override bool UrlValidation(bool isValid, string url)
        {
            string webservice = NativeEMLocalizeUtil.Localize("WEBSERVICE");
            bool updateGrid = false;
            // Only for a new resource whose URL is valid and whose description still equals the
            // localized "WEBSERVICE" default, so a name the user typed is not overwritten.
            if (!_isEditing & isValid && webservice.Equals(_dataSource.Description))
            {
                var parts = NativeStringUtility.Split(url, "/");
                int size = parts.Length;
                if (size > 0)
                {
                    // Last path segment without its query string: for a URL ending in
                    // /data/items.json?x=1 the description becomes "items.json". A URL ending in
                    // "/" gives an empty segment and is skipped.
                    string fileName = parts[size - 1];
                    if (fileName.Length > 0)
                    {
                        var nameParts = NativeStringUtility.Split(fileName, "?");
                        UpdateDescription(nameParts[0]);
                        updateGrid = true;
                    }
                }
            }

            // When the description was not updated, the grid is refreshed here.
            if (!updateGrid)
            {
                this._grid.UpdateData(true);
            }

            // The validity result is passed through unchanged.
            return isValid;
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.WebResource);
        }
    }
}
