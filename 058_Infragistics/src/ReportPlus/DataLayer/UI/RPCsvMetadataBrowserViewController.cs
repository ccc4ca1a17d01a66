/*
 * Drives the CSV setup screen. The constructor copies the item's existing parameters into a local
 * dictionary, and on appearing the screen asks the metadata client for the provider's parameter
 * descriptors. Each descriptor becomes a settings row showing its stored value or the localized
 * Auto text. Tapping a row opens a popup of its valid values, and a pick stores the value and
 * rebuilds all rows. The item's parameters change only when GetSelectedDataSourceItem writes the
 * stored values back. The grid data source created here adds a preview row that opens a modal
 * preview dialog.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.UI.Controls;
using Core.gv;
using Core.cpn;
using Infragistics.ReportPlus.DashboardModel;
using Core.util;
using Infragistics.ReportPlus.DataLayer.UI.CPN;
using Infragistics.ReportPlus.DataClient;
using Core.cp;

namespace Infragistics.ReportPlus.DataLayer.UI
{
    public class RPCsvMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Id returned by ShowModalDialog; the preview's completion callback closes the dialog
        /// through it.
        /// </summary>
        private String _previewPopupId;

        /// <summary>
        /// Descriptor list from the last successful GetParameters call, reused by ParameterModified
        /// to rebuild the rows; null until that callback runs.
        /// </summary>
        private CPList _paramModel;

        /// <summary>
        /// Pending values by parameter name, seeded from the item and updated by popup picks; a
        /// value that unwraps to null makes GetSelectedDataSourceItem remove that key from the
        /// item.
        /// </summary>
        private CPDictionary _parameterValues = new CPDictionary();

    public RPCsvMetadataBrowserViewController(IDataClientFactory dataClientFactory, String contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) 
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            // Later picks change only _parameterValues; the item's own parameters stay as they are
            // until GetSelectedDataSourceItem runs.
            List<String> keys = metadataItem.DataSourceItem.Parameters.GetAllKeys();
            for (int i = 0; i < keys.Count; i ++)
            {
                String key = keys[i];
                Object value = metadataItem.DataSourceItem.Parameters.GetObjectValue(key);
                _parameterValues[key] = value;
            }
        }

        public override String PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CsvPreview); }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH() 
        {
            return new CsvMetadataBrowserDSH(
                new CPGridViewColumnDefinition(this.ContextId, this, new CreateNewCellBlock(this.CreateNewCell) /* create new cell block */),
                MetadataItem,
                ResourceSource,
                this._changeDataSourceClicked,
                () => { // previewData
                    // The completion callback closes the dialog by its stored id and reloads the
                    // grid, so cells, the preview button among them, are requested again.
                    RPPreviewDataViewController nextVC = new RPPreviewDataViewController(this.dataClientFactory, this.ContextId, this.MetadataItem,
                        this.ResourceSource, this.PreviewTitle, this.PreviewTitleIcon, (object value) =>{
                        CPPopupManager.Manager(this.ContextId).ClosePopup(_previewPopupId, false);
                        this._grid.UpdateData(true);
                        },
                        null
                        );
                    // _previewPopupId is assigned only after ShowModalDialog returns, so the close
                    // in the completion callback depends on that callback running later.
                    _previewPopupId = CPPopupManager.ShowModalDialog(this.View, nextVC, false);
                },
                this.MetadataFilteredBlock
            );
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            // Progress stays visible until one of the request callbacks hides it.
            this.ShowInitLoadingProgress();
    	    
            // Both callbacks do nothing once the request is cancelled; otherwise each hides
            // progress and enables Done, and only success fills the rows.
            this._currentDataRequest = 
                this.MetadataClient.GetParameters( this.MetadataItem.DataSource, this.MetadataItem,
                p => {
                    if (!this.IsRequestCancelled())
                    {
                        ProgressHelper.HideProgress(this.View, false);
                        // The result is cast to CPList, and PopulateParameters then casts each
                        // entry to PropertyDescriptor.
                        this.PopulateParameters((CPList)p);
                        this.EnableDone();
                    }
                },
                e => {
                    if (!this.IsRequestCancelled())
                    {
                        ProgressHelper.HideProgress(this.View, false);
                        this.EnableDone();
                    }
                }
            );
        }

        public override String ScreenTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupCSV); }
        }

        private CPGridViewCellBase CreateNewCell(String identifier)
        {
            // Every cell the grid creates is a string settings cell, whatever identifier it asks
            // for.
            return new RPEditorSettingsStringCell(this.ContextId, identifier);
        }

        private void PopulateParameters(CPList parameters)
        {
            // Stored before the rows are built, so a later rebuild from ParameterModified reuses
            // the same descriptors.
            _paramModel = parameters;
            CPList sectionRows = new CPList();
            String autoValue = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Auto);
            for (int i = 0; i < parameters.Count; i ++) 
            {
                PropertyDescriptor param = (PropertyDescriptor)parameters[i];
                RPEditorSettingsInfo info = new RPEditorSettingsInfo();
                info.DisplayNameLocalizationKey = param.Name;
                // A parameter with no stored entry shows the localized Auto text; once a value has
                // been picked, that value is shown instead.
                String displayValue = autoValue;
                if (NativeDictionaryUtility.ContainsKey(_parameterValues, param.Name))
                {
                    // Stored values are cast to String for display.
                    displayValue = (String)_parameterValues[param.Name];
                }
                info.DisplayString = displayValue;
                info.DisplayObject = param;
                // The handler receives the tapped cell and opens that row's value popup.
                info.ItemClickedAction = (object obj) =>
                {
                    this.ShowParamList((RPEditorSettingsBaseCell)obj);
                };
                sectionRows.Add(info);
            }
            // The whole row list is replaced on each call, so after a pick every row is rebuilt
            // from _paramModel.
            _dsh.Data = sectionRows;
            this._grid.UpdateData(true);
        }

        private void ShowParamList(RPEditorSettingsBaseCell cell)
        {
            CPList allItems = new CPList();

            RPEditorSettingsInfo data = (RPEditorSettingsInfo)cell.Data;
            PropertyDescriptor param = (PropertyDescriptor)(data.DisplayObject);
            // With no stored value the current value is the wrapped null, so an item is checked
            // only if its Value is that same object.
            Object currentValue = NativeNullableUtility.WrapNull(null);
            if (NativeDictionaryUtility.ContainsKey(_parameterValues, param.Name))
            {
                currentValue = _parameterValues[param.Name];
            }

            for (int i = 0; i < param.ValidValues.Count; i ++)
            {
                ValueDescriptor valueDescr = param.ValidValues[i];
                // The check uses == on object, which compares references; a value stored by a pick
                // is the descriptor's own Value object, so it matches on the next open.
                allItems.Add(new CPPopupListItem(this.ContextId, null, 0, valueDescr.Label, currentValue == valueDescr.Value,
                    valueDescr, (object v) =>
                    {
                        // Picking an item stores its value under this parameter's name and returns
                        // true.
                        return this.ParameterModified((ValueDescriptor)v, param.Name);
                    },
                    true
                ));
            }
            cell.ShowCellPopup(allItems);
        }

        private bool ParameterModified(ValueDescriptor valueDescr, String paramName)
        {
            // Overwrites any earlier pick for the same name.
            this._parameterValues[paramName] = valueDescr.Value;
            // Rebuilding reads _paramModel, which PopulateParameters set when the parameters
            // loaded.
            this.PopulateParameters(this._paramModel);
            return true;
        }

        /// <summary>
        /// The three cell setup delegate members do nothing; the overflow member returns null.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Non-null choices are written, and "Auto" clears any value already on the item.
            CPList keys = NativeDictionaryUtility.GetKeys(_parameterValues);
            // Each stored key is either written to or removed from the item's parameters; the item
            // is changed in place and then returned.
            for (int i = 0; i < keys.Count; i ++)
            {
                String key = (String)keys[i];
                Object value = NativeNullableUtility.UnwrapNull(_parameterValues[key]);
                if (value != null)
                {
                    MetadataItem.DataSourceItem.Parameters.SetObjectValue(key, value);
                }
                else
                {
                    MetadataItem.DataSourceItem.Parameters.RemoveKey(key);
                }
            }
            return MetadataItem.DataSourceItem;
        }

        /// <summary>
        /// Returns null for any other metadata type; a DataSpec of another non-null type makes the
        /// cast throw.
        /// </summary>
        protected override TabularDataSpec GetDataSpec() 
        {
            if (MetadataItem is DataSourceItemMetadata)
            {
                return (TabularDataSpec)((DataSourceItemMetadata)(MetadataItem)).DataSpec;
            }
            return null;
        }
    }
}
