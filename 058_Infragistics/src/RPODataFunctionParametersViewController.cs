/*
 * Parameters screen for an OData function, showing the data-table icon and the function preview
 * title. It reads the data spec from the item when that item is a DataSourceItemMetadata, and
 * builds an RPOdataFunctionDSH wired to two callbacks: one for parameter edits and one that opens
 * a preview.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPODataFunctionParametersViewController : RPDataSourceParametersViewController
    {
        public RPODataFunctionParametersViewController (IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, CPList parameters, bool isEditing, ObjectBlock dataSourceItemSelected) 
            : base (dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected) 
        {
        }

        public override string PreviewTitle {
            get {
                return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ODataFunctionPreview);
            }
        }

        public override PathIcon PreviewTitleIcon {
            get {
                return EMContentIcons.Icons ().GetDataTableIcon ();
            }
        }

        protected override TabularDataSpec GetDataSpec() {
            TabularDataSpec dataSpec = null;
            if (this.MetadataItem is DataSourceItemMetadata) {
                dataSpec = (TabularDataSpec)((DataSourceItemMetadata)this.MetadataItem).DataSpec;
            }
            return dataSpec;
        }

        protected override RPParametersDSH GetParametersMetadataDSH() {
            // The first callback reruns ParameterChanged after each edit; the second opens a modal
            // preview of the current item and stores its popup id.
            return new RPOdataFunctionDSH(this.MetadataItem, new CPGridViewColumnDefinition(this.ContextId, this, null),
                delegate {
                    this.ParameterChanged();
                },
                delegate {
                    RPPreviewDataViewController vc = new RPPreviewDataViewController(this.dataClientFactory, this.ContextId, (object) this.MetadataItem, this.ResourceSource, this.PreviewTitle,
                        this.PreviewTitleIcon,
                        new ObjectBlock(delegate(object b) {
                            CPPopupManager.Manager(this.ContextId).ClosePopup(this._previewPopupId, false);
                            this._grid.UpdateData(true);
                            }), null);
                    this._previewPopupId = CPPopupManager.ShowModalDialog(this.View, vc, false);
                });        
        }
    }
}
