/*
 * Lets the user pick one Google Analytics view as the table behind a visualization. When the view
 * loads, LoadData makes sure the metadata item has a data source item, then asks the metadata
 * client for the item's children, using the views item type. SetData then places the results into
 * the inherited grid helper and grid, applying the inherited item filter. Each row is a
 * radio-button cell. A click or the first already-selected row sets SelectedMetadataItem, which
 * switches the Done action on or off.
 */
using Infragistics;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.DataSourceModel.GoogleAnalytics;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.DataClients;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPGoogleAnalyticsMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        //Members
        private Infragistics.ReportPlus.DataLayer.Api.MetadataItem _selectedMetadataItem;
        /// <summary>
        /// Both the account id and the profile id keys must be present. Having only one of them
        /// counts as no profile.
        /// </summary>
        private static bool IsDataSourceWithProfile(BaseDataSource ds)
        {
            return ds.Properties.ContainsKey("accountId") && ds.Properties.ContainsKey("profileId");
        }

        public RPGoogleAnalyticsMetadataBrowserViewController (IDataClientFactory dataClientFactory, string contextId, BaseDataSource resourceSource,
                                MetadataItem metadataItem, bool isEditing,
            ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }
        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.GoogleAnalytics);
        }

        /// <summary>
        /// The setter disables Done for a null selection and enables it otherwise. This ties the
        /// Done action to whether a view has been chosen.
        /// </summary>
        public MetadataItem SelectedMetadataItem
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

        public override string ScreenTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);
            }
        }

        public override string PreviewTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectTableForVis);
            }
        }

        public override PathIcon PreviewTitleIcon
        {
            get
            {
                return EMIcons.Icons().GetGoogleAnalyticsViewIcon();
            }
        }

        //Overrides
        protected override TabularDataSpec GetDataSpec()
        {
            return null;
        }

        /// <summary>
        /// The column definition uses this controller as its cell setup delegate and builds
        /// radio-button cells through CreateCell. No notification delegate is passed, and search
        /// changes go to the inherited MetadataFilteredBlock.
        /// </summary>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            return new GoogleAnalyticsMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, (identifier)=>
            {
              return  CreateCell(identifier);
            }), MetadataItem, ResourceSource, null,
                                _changeDataSourceClicked, MetadataFilteredBlock);
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            return SelectedMetadataItem.DataSourceItem;
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPGridViewRadioButtonCell(ContextId, identifier);
        }

        /// <summary>
        /// The selection is reassigned only when a different item is clicked, so clicking the
        /// current row does not run the Done toggle again.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)cell.Data;
            if (SelectedMetadataItem != item)
            {
                SelectedMetadataItem = item;
            }
        }

        /// <summary>
        /// While nothing is selected yet, the first bound row that the base class reports as
        /// selected becomes the selection. Every row gets the same view icon, no icon outline and
        /// no overflow menu.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase c)
        {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem item = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)c.Data;
            RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell)c;
            bool selected = IsMetadataItemSelected(item);
            if (SelectedMetadataItem == null && selected)
            {
                SelectedMetadataItem = item;
            }
            cell.TextLabel.SetText(item.DisplayName);
            cell.SetSelected(selected);
            cell.SetIconOutline(false);
            cell.SetIcon(this.PreviewTitleIcon);
            if (item != null)
            {
                UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", item.DisplayName);
            }
            cell.SetOverflowVisiblity(false);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        //Methods
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            LoadData();
        }

        /// <summary>
        /// In the else branch a new empty data source item is created, and the account and profile
        /// are copied into its parameters only when both are non-null. The recursive call then
        /// finds DataSourceItem non-null and takes the first branch, so the recursion goes only one
        /// level deep.
        /// </summary>
        public void LoadData()
        {
            // Only load up the data if its a data source item or the datasource contains the account id and profile id.
            if (MetadataItem.DataSourceItem != null || IsDataSourceWithProfile(MetadataItem.DataSource))
            {
                // load up the views.
                MetadataItem.ItemType = GoogleAnalyticsProviderModel.GoogleAnalyticsViewsItemType;
                // A failed load is shown as an empty list. SetData then treats it the same as a
                // real empty result.
                this.MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, (o) =>
                {
                    SetData((CPList)o);
                }, (error) =>
                {
                    SetData(new CPList());
                });
            }
            else
            {
                // Create a data source item to represent the query.

                // Example: make the account and profile part of the datasourceitem
                MetadataItem.DataSourceItem = new Infragistics.ReportPlus.DashboardModel.DataSourceItem() as BaseDataSourceItem;

                object acco = MetadataItem.DataSource.Properties.GetObjectValue("accountId");
                object prof = MetadataItem.DataSource.Properties.GetObjectValue("profileId");
                string account = (string)acco;
                string profile = (string)prof;
                if (account != null && profile != null)
                {
                    MetadataItem.DataSourceItem.Parameters.SetObjectValue("accountId", account);
                    MetadataItem.DataSourceItem.Parameters.SetObjectValue("profileId", profile);
                }

                LoadData();
            }
        }

        /// <summary>
        /// An empty list raises a "no views found" alert, whose OK action pops this controller
        /// without animation. The empty list is still bound to the grid. Binding follows a fixed
        /// order: invalidate, assign the filtered data, attach the grid, update the grid.
        /// </summary>
        public void SetData(CPList items)
        {
            if (items.Count == 0)
            {
                CPPopupManager.AlertRich(base.View, NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoXFound),
                    "%@", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlViews)), 
                   "",
                    null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                    null, (o) =>
                    {
                        NavigationController.PopViewController(false);
                    });
            }
            _dsh.InvalidateData();
            _dsh.Data = ApplyItemsFilter(items);
            _grid.SetDataSource(_dsh);
            _grid.UpdateData();
        }
    }
}
