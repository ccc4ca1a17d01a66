/*
 * Setup screen for an OData feed, built on the URL data-source screen. It has its own titles and
 * help page, and a URL check that can rename a new source from its URL.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPODataDataSourceViewController : RPUrlDataSourceViewController
    {
        public RPODataDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted) {
        }

        public override string HeaderTitle {
            get {
                return NativeEMLocalizeUtil.Localize (this._isEditing ? EMLocalizationKeys.EditOData : EMLocalizationKeys.AddNewOData);
            }
        }

        public override string HeaderSubTitle {
            get {
                return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ConfigureUrlEndpoint);
            }
        }
    
        public override bool UrlValidation (bool isValid, string url) {
            string oDataProviderDescription = NativeEMLocalizeUtil.Localize ("ODATAPROVIDER");
            bool change = false;
            // Only a new source whose description is still the default OData text is renamed, and
            // only for a valid URL. For example, ".../Sales.svc?x=1" splits on "/" to the last
            // part "Sales.svc?x=1", then on "?" to "Sales.svc", which ends in ".svc" and becomes
            // the description.
            if (!this._isEditing & isValid && oDataProviderDescription.Equals(this._dataSource.Description)) {
                string[] urlComponents = NativeStringUtility.Split (url, "/");
                int size = urlComponents.Length;
                if (size > 0) {
                    string providerType = NativeStringUtility.Split (urlComponents [size - 1], "?")[0];
                    if (NativeStringUtility.EndsWith (providerType, ".svc")) {
                        this.UpdateDescription (providerType);
                        change = true;
                    }
                }
            }
            // When no rename happened, the grid is refreshed here; the given validity is returned
            // unchanged either way.
            if (!change) {
                this._grid.UpdateData (true);
            }

            return isValid;
        }

        protected override void OpenHelp() {
            RVUtility.Utility (this.ContextId).OpenHelpUrl (RVHelpConstants.ODataFeed);
        }
    }
}
