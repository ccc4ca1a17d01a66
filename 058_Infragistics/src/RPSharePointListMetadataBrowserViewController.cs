/*
 * Lets the user pick one SharePoint list view and an optional page size before a data source item
 * is selected. When the view appears, list items load their available views through
 * MetadataClient; the saved view or the first returned one is preselected and shown as radio
 * cells. Other item types only enable Done. Cell clicks toggle _selectedView, and the page-size
 * cell reports through ActionOccurred. GetSelectedDataSourceItem writes both values into fresh
 * parameters, and FilterItems narrows the grid by search text.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using System;
using System.Collections.Generic;

namespace Infragistics
{
    public class RPSharePointListMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate, CPObjectDelegate
    {
        /// <summary>
        /// Parameter and property keys shared with the DSH and the browser cell, which read and
        /// report values under the same names.
        /// </summary>
        public static String ViewParameter = "View";
        public static String PageSizeParameter = "PageSize";
        public static String ItemTypeProperty = "ItemType";
        public static String TypeLibrary = "TYPE-LIBRARY";

        /// <summary>
        /// Null means no page limit; it is loaded from saved parameters and updated whenever the
        /// page-size cell reports a value.
        /// </summary>
        private Double? _pageSize;
        /// <summary>
        /// Value of the chosen view descriptor, or null when no view is selected.
        /// </summary>
        private String _selectedView;

        public RPSharePointListMetadataBrowserViewController(IDataClientFactory dataClientFactory, String contextId, BaseDataSource resourceSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) : base(dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            if (this.MetadataItem.DataSourceItem.Parameters.ContainsKey(PageSizeParameter))
            {
                this._pageSize = this.MetadataItem.DataSourceItem.Parameters.GetIntValue(PageSizeParameter);
            }
        }

        #region RPBaseMetadataBrowserViewController

        public override String PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        public override void ViewDidAppear(Boolean animated)
        {
            base.ViewDidAppear(animated);
            // Only SharePoint list items have views to choose from; any other item type enables
            // Done at once and loads nothing.
            if ((String)this.MetadataItem.DataSourceItem.Properties.GetObjectValue(ItemTypeProperty) != EngineConstants.SharepointListItemType)
            {
                this.EnableDone();
                return;
            }

            //show loading
            ProgressHelper.ShowProgress(this.View);

            //get the collection of items
            this.MetadataClient.GetParameterValues(this.ResourceSource, this.MetadataItem.DataSourceItem, ViewParameter, new CPList(), new ObjectBlock((Object items) =>
            {
                //hide loading
                ProgressHelper.HideProgress(this.View, false);
                //enable the action bar
                this.EnableDone();

                // The saved view is read only after loading finishes, so it takes precedence over
                // the first-item default below.
                if (this.MetadataItem.DataSourceItem.Parameters.ContainsKey(ViewParameter))
                {
                    _selectedView = (String)this.MetadataItem.DataSourceItem.Parameters.GetObjectValue(ViewParameter);
                }

                this.DataItems = (CPList)items;
                // With no saved view the first returned view is preselected; an empty list leaves
                // no view selected.
                if (_selectedView == null && DataItems != null && ((List<Object>)this.DataItems).Count > 0)
                {
                    _selectedView = (String)((ValueDescriptor)((List<Object>)this.DataItems)[0]).Value;
                }

                ((CPGridViewDatasourceHelper)this._dsh).Data = this.ApplyItemsFilter(this.DataItems);
                // The grid shows the loaded list passed through ApplyItemsFilter, so any search
                // text already entered still applies.
                this._grid.UpdateData(true);

            }), new ObjectBlock((Object e) =>
            {
                // On failure the progress indicator is hidden and the error's message is shown in
                // an alert.
                ProgressHelper.HideProgress(this.View, false);
                var ex = (ReportPlusError)e;
                CPPopupManager.AlertRich(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), ex.ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
            }));
        }

        public override String ScreenTitle
        {
            get
            {
                // Library items get their own title; every other item type uses the list title.
                if (_metadataItem.ItemType == TypeLibrary)
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupSharePointLibrary);

                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupSharePointList);
            }
        }

        /* Override methods */

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // Every grid cell is a radio button cell, and this controller acts as both the cell
            // setup delegate and the notification delegate that receives page-size changes.
            return new RPSharePointListMetadataBrowserDSH(new CPGridViewColumnDefinition(this.ContextId, this, new CreateNewCellBlock((String identifier) =>
            {
                return this.CreateCell(identifier);
            })), this.MetadataItem, this.ResourceSource, this, this._changeDataSourceClicked, this.MetadataFilteredBlock);
        }

        private CPGridViewCellBase CreateCell(String identifier)
        {
            return new RPGridViewRadioButtonCell(this.ContextId, identifier);
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            var dataSourceItem = this.MetadataItem.DataSourceItem;
            // The parameters are replaced with a fresh dictionary, so only page size and view
            // survive; any other saved parameter is dropped.
            dataSourceItem.Parameters = new NativeTypedDictionary();
            if (!NativeNullableUtility.IsNullDouble(_pageSize))
            {
                // The cast truncates a fractional page size, for example 25.7 is stored as 25.
                dataSourceItem.Parameters.SetIntValue(PageSizeParameter, (int)NativeNullableUtility.UnwrapDouble(_pageSize));
            }

            if (_selectedView != null) dataSourceItem.Parameters.SetObjectValue(RPSharePointListMetadataBrowserViewController.ViewParameter, _selectedView);

            return dataSourceItem;
        }

        /* CPGridViewCellSetupDelegate */
        public void CellClicked(CPGridViewCellBase cell)
        {
            var data = (ValueDescriptor)cell.Data;
            // Clicking a different view selects it; clicking the selected view again, or a
            // descriptor with a null value, clears the selection.
            if ((String)data.Value != null && !((String)data.Value).Equals(this._selectedView))
            {
                this._selectedView = (String)data.Value;
            }
            else
            {
                this._selectedView = null;
            }
        }

        /* CPGridViewCellSetupDelegate */
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /* CPGridViewCellSetupDelegate */
        public void CellDataSet(CPGridViewCellBase c)
        {
            //set the cell properties based on the data displayed
            var data = (ValueDescriptor)c.Data;
            var cell = (RPGridViewRadioButtonCell)c;
            cell.TextLabel.SetText(data.Label);
            // The radio button is checked when this row's value matches the current selection.
            cell.SetSelected((String)data.Value == this._selectedView, false);
            UIUtility.SetAccessibilityName(cell, "view_", data.Label);
        }

        public void ActionOccurred(Object sender, Object data)
        {
            if ((String)sender == PageSizeParameter)
            {
                // Only page-size notifications are handled; any other sender is ignored.
                this._pageSize = (Double?)data;
            }
        }

        /// <summary>
        /// No data spec is built here; the item's parameters carry the page size and view instead.
        /// </summary>
        protected override TabularDataSpec GetDataSpec() { return null; }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.SharePoint);
        }

        protected override void FilterItems(Boolean reset)
        {
            // A reset restores the full loaded list without filtering.
            if (reset)
            {
                ((CPGridViewDatasourceHelper)this._dsh).Data = this.DataItems;
            }
            else
            {
                var items = this.DataItems;
                var list = new CPList();
                for (var itemCount = 0; itemCount < ((List<Object>)items).Count; itemCount++)
                {
                    var item = (ValueDescriptor)((List<Object>)items)[itemCount];
                    // Labels are lowercased before matching, so the match ignores case only when
                    // _filterText is lowercase as well.
                    if (NativeStringUtility.Contains(item.Label.ToLowerInvariant(), this._filterText))
                    {
                        list.Add(item);
                    }
                }
                ((CPGridViewDatasourceHelper)this._dsh).Data = list;
                // The grid scrolls back to the top after filtering so the first match is visible.
                this._grid.ScrollTo(0, 0);
            }

            _grid.UpdateData(true);
        }
        #endregion
    }
}
