/*
 * Parameters screen pushed from the Marketo entity browser for Leads or Activities. It shows the
 * parameters through RPMarketoParameterDSH and enables Done, labelled Apply, only while no
 * parameter is missing. On Done it checks the from and to dates before letting the base class
 * complete the selection. The data spec comes from the item when it is a DataSourceItemMetadata.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System;

namespace Infragistics
{
    public class RPMarketoParametersViewController : RPDataSourceParametersViewController
    {
        public RPMarketoParametersViewController (IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, CPList parameters, bool isEditing, ObjectBlock dataSourceItemSelected) 
            : base (dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected) 
        {
        }

        public override string PreviewTitle {
            get {
                // No preview title is given; only the script icon below is supplied.
                return null;
            }
        }

        public override PathIcon PreviewTitleIcon {
            get {
                return EMContentIcons.Icons ().GetDataScriptIcon ();
            }
        }

        protected override TabularDataSpec GetDataSpec() {
            TabularDataSpec dataSpec = null;
            if (this.MetadataItem is DataSourceItemMetadata) {
                dataSpec = (TabularDataSpec) ((DataSourceItemMetadata)this.MetadataItem).DataSpec;
            }
            return dataSpec;
        }

        protected override void ParameterChanged() {
            // Runs after each parameter edit, so the button tracks whether all required values are
            // present.
            if (this.IsMissingParameter()) {
                this.DisableDone();
            } else {
                this.EnableDone ();
            }
        }
    
        private bool ValidateParameters() {
            // Both dates are read from the item's parameters and cast to DateTime.
            DateTime fromDate = (DateTime) this.MetadataItem.DataSourceItem.Parameters.GetObjectValue (EngineConstants.ParamFromDate);
            DateTime toDate = (DateTime) this.MetadataItem.DataSourceItem.Parameters.GetObjectValue (EngineConstants.ParamToDate);
            // The end is moved by 1, and the limit is the start plus 31, both in the third
            // argument of AddToDate. Since the error key names 31 days, a start on day 1 and an
            // end on day 31 give a shifted end of 32, equal to the limit of 32, so the range
            // passes; an end on day 32 gives 33 and fails.
            toDate = DateUtility.AddToDate(toDate, 0,0, 1, 0,0);
            DateTime testToDate = DateUtility.AddToDate(fromDate, 0, 0, 31, 0, 0);
            // A start after the shifted end shows the range error; the check returns at the first
            // failure, so only one alert appears.
            if (NativeDataLayerUtility.CompareDates(fromDate, toDate) > 0) {
                CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RangeDateFromGreaterToError), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
               return false; 
            }
            if (NativeDataLayerUtility.CompareDates(testToDate, toDate) < 0) {
                CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RangeDateUnder31DaysError), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Invalid dates stop completion and hide the progress indicator; valid dates continue with
        /// the base selection.
        /// </summary>
        protected override void DatasourceItemSelected() {
            if (this.ValidateParameters()) {
                this.BaseDatasourceItemSelected();
            } else {
                this.HideProgress();
            }
        }

        private void BaseDatasourceItemSelected() {
            base.DatasourceItemSelected ();
        }

        /// <summary>
        /// There is no separate parameters DSH; the grid DSH below shows the parameters.
        /// </summary>
        protected override RPParametersDSH GetParametersMetadataDSH() {
            return null;
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH() {
            // The column definition has no cell factory because RPMarketoParameterDSH creates its
            // own cells; the row height matches the DSH's theme size.
            RPMarketoParameterDSH dsh = new RPMarketoParameterDSH (this.MetadataItem, new CPGridViewColumnDefinition (this.ContextId, this, null));
            dsh.RowHeight = this.CurrentTheme.LargeHitSize;
            return dsh;
        }

        public override string ScreenSubTitle {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MarketoParametersMessage);
            }
        }

        protected override string DoneButtonText {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Apply);
            }
        }        
    }
}
