/*
 * Drives a screen for creating or editing a dashboard global filter. One constructor starts a new
 * filter from the data source and item it is given. The other rebuilds the same data source state
 * from an existing filter snapshot. LoadSubviews builds the editable title bar, the settings grid,
 * the bottom buttons and a slide-out container. ViewDidLoad then attaches the settings data helper
 * to the grid, and LayoutSubviews stacks the title above the grid, so these methods must run in
 * that order. Subclasses supply the snapshot, the filter and the settings rows through virtual
 * hooks that return null here.
 */
using System;
using DashboardModel = Infragistics.ReportPlus.DashboardModel;


namespace Infragistics
{
    /// <summary>
    /// Base view controller for editing Global Filters
    /// </summary>
    public class GlobalFilterSettingsEditorViewControllerBase : FilterSettingsEditorViewControllerBase
    {
        /// <summary>
        /// Used in the edit constructor to reach the current dashboard's data sources, so it must
        /// be non-null on that path.
        /// </summary>
        [Weak]
        public FiltersInEditModeDelegate FilterDelegate;
        [Weak]
        public WidgetEditorDelegate EditorDelegate;

        /// <summary>
        /// Describes the filter's data source; each of these fields stays null when no data source
        /// or item can be resolved.
        /// </summary>
        protected DashboardModel.BaseDataSource CurrentDataSource;
        protected DataSourceContext CurrentDataSourceContext;
        protected DatasourceUIMetadata CurrentDataSourceMetadata;
        protected DashboardModel.BaseDataSourceItem CurrentDataSourceItem;
        protected string CurrentCatalogItemMetadataId;
        /// <summary>
        /// Set only by the edit constructor, and only for tabular and XMLA filters.
        /// </summary>
        protected int? CurrentExpiration;
        protected DateTime? CurrentSchemaVersion;

        protected CPGridView GridView;
        protected RPEditorSettingsDSH Dsh;
        protected CPEditableTitle TitleBar;
        protected CPSlideOutContainerView _bindingEditorContainer;

        private String _fieldName;

        /// <summary>
        /// Decides whether the update button reads as create or update.
        /// </summary>
        public bool isNewFilter;

        protected readonly IDataClientFactory dataClientFactory;

        public GlobalFilterSettingsEditorViewControllerBase(string contextId,
                                                            FiltersInEditModeDelegate filterEditDelegate,
                                                            WidgetEditorDelegate widgetEditDelegate,
                                                            DashboardModel.BaseDataSource ds, DashboardModel.BaseDataSourceItem dsItem,
                                                            DateTime? schemaVersion, String catalogItemMetadataId,
                                                            DoubleObjectBlock filterUpdated, ExecutionBlock cancelAction,
                                                            IDataClientFactory dataClientFactory)
            : base(contextId, null, filterUpdated, null, cancelAction)
        {
            this.dataClientFactory = dataClientFactory;
            FilterDelegate = filterEditDelegate;
            EditorDelegate = widgetEditDelegate;

            isNewFilter = true;

            CurrentDataSourceItem = dsItem;
            CurrentDataSource = ds;
            CurrentSchemaVersion = schemaVersion;
            CurrentCatalogItemMetadataId = catalogItemMetadataId;

            // Context and metadata need a data source, so with a null one both stay null.
            if (ds != null)
            {
                CurrentDataSourceContext = new DataSourceContext(contextId, CurrentDataSource);
                CurrentDataSourceMetadata = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(CurrentDataSourceContext.DataSource.Provider);
            }

            // CreateSnapshot runs before any subclass constructor body, and SetFilter is called on
            // its result, so a subclass using this constructor must override it to return a
            // snapshot.
            Snapshot = CreateSnapshot();
            Snapshot.SetFilter(CreateFilter());
        }

        public GlobalFilterSettingsEditorViewControllerBase(string contextId,
                                                            FiltersInEditModeDelegate filterEditDelegate,
                                                            WidgetEditorDelegate widgetEditDelegate,
                                                            FilterInfoSnapshot snapshot, DoubleObjectBlock filterUpdated, ExecutionBlock cancelAction,
                                                            IDataClientFactory dataClientFactory)
            : base(contextId, snapshot, filterUpdated, null, cancelAction)
        {
            this.dataClientFactory = dataClientFactory;

            FilterDelegate = filterEditDelegate;
            EditorDelegate = widgetEditDelegate;

            isNewFilter = false;

            // The cast requires the snapshot to hold a GlobalFilter; a filter that is neither
            // tabular nor XMLA leaves the data source item null.
            DashboardModel.GlobalFilter filter = (DashboardModel.GlobalFilter)Snapshot.GetFilter();
            CPList altList = FilterDelegate.GetCurrentDashboard().DataSources;

            // Tabular filters keep the item and expiration in their DataSpec, while XMLA filters
            // keep them on the filter itself and also carry a schema version.
            if (filter is DashboardModel.TabularGlobalFilter)
            {
                DashboardModel.TabularGlobalFilter filter2 = (DashboardModel.TabularGlobalFilter)filter;
                CurrentDataSourceItem = filter2.DataSpec.DataSourceItem;
                CurrentExpiration = filter2.DataSpec.Expiration;
            }
            else if (filter is DashboardModel.XmlaGlobalFilter)
            {
                DashboardModel.XmlaGlobalFilter filter2 = (DashboardModel.XmlaGlobalFilter)filter;
                CurrentDataSourceItem = filter2.DataSourceItem;
                CurrentExpiration = filter2.Expiration;
                CurrentSchemaVersion = filter2.SchemaVersion;
            }

            if (CurrentDataSourceItem != null)
            {
                // The filter stores only the item, so its data source is found by DataSourceId
                // among the dashboard's data sources.
                CurrentDataSource = DashboardDocumentUtils.GetDataSource(altList, CurrentDataSourceItem.DataSourceId);
                CurrentDataSourceContext = new DataSourceContext(contextId, CurrentDataSource);
                CurrentDataSourceMetadata = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(CurrentDataSourceContext.DataSource.Provider);
            }
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // A null or empty name falls back to a localized default label, which is passed to the
            // title bar's constructor.
            _fieldName = Snapshot.filterName;
            bool isEmptyName = _fieldName == null || _fieldName.Equals("");
            if (isEmptyName)
            {
                _fieldName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterName);
            }

            TitleBar = new CPEditableTitle(ContextId,
                                                         _fieldName,
                                                         NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFilterName),
                                                         new ObjectBlock((o) =>
                                                         {
                                                                SetFilterTitle((String)o);
                                                         }),
                                                         EMIcons.Icons().GetEditIcon(),
                                                         NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFilterName),
                                                         NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
                                                         EMIcons.Icons().GetDoneColorlessIcon());

            // Title is assigned directly only for a real name, not for the fallback label.
            if (!isEmptyName)
            {
                TitleBar.Title = _fieldName;
            }

            View.AddSubview(TitleBar);

            GridView = new CPGridView(ContextId);
            GridView.HeaderHeight = 0;
            GridView.RowSeparatorHeight = 0;
            // Rows are separated only by a one-unit densified gap, since the header and separator
            // heights are zero.
            GridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
            View.AddSubview(GridView);

            LoadBottomButtons();

            // Added after the other subviews and sized to the full view in LayoutSubviews; it
            // holds the binding editor shown by ShowBindingEditor.
            _bindingEditorContainer = new CPSlideOutContainerView(ContextId, null);
            View.AddSubview(_bindingEditorContainer);
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            Dsh = new RPEditorSettingsDSH(ContextId);
            Dsh.Data = ResolveFilterSettings();
            // CreateSectionCell sets the localized section text, and the cell's Data is then
            // cleared.
            Dsh.SectionHeaderCellGenerator = (grid, path) =>
            {
                CPGridViewCellBase cell = CreateSectionCell(grid, path);
                ((CPGridViewItemSectionHeaderCell)cell).Data = null;
                return cell;
            };

            // GridView must already exist, so LoadSubviews has to have run before this.
            GridView.SetDataSource(Dsh);

            SetUpdateButtonEnabledState(true);
        }

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // For example, with a padding of 10 and a title height of 40, the title sits at y=10,
            // and the grid starts at y=50 with height Bottom - 50.
            double marginX = CurrentTheme.Padding10;
            double marginY = CurrentTheme.Padding10;

            CPItemLayoutGuide guide = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide);
            double p = guide.LeftEdgePadding + guide.IndentPadding;

            // The title is already offset by marginX, so its padding is p minus marginX.
            TitleBar.SetPadding(p - marginX);
            double titleH = TitleBar.CalculateSize(w - (marginX * 2));
            View.MeasureView(TitleBar, marginX, marginY, TitleBar.GetCalculatedWidth(), titleH);
            marginY = marginY + titleH;

            Dsh.SetContainerWidth(w);
            // The container width is passed to Dsh before the grid is measured.
            MeasureView(GridView, 0, marginY, w, Bottom - marginY);

            MeasureView(_bindingEditorContainer, 0, 0, w, h);
        }

        /// <summary>
        /// Must be overridden by subclasses that use the new-filter constructor.
        /// </summary>
        protected virtual FilterInfoSnapshot CreateSnapshot()
        {
            return null;
        }

        /// <summary>
        /// The result is passed to SetFilter on the new snapshot.
        /// </summary>
        protected virtual object CreateFilter()
        {
            return null;
        }

        /// <summary>
        /// Supplies the rows shown in the grid; it is called again on every reload.
        /// </summary>
        protected virtual CPList ResolveFilterSettings()
        {
            return null;
        }

        /// <summary>
        /// Requires ViewDidLoad to have created Dsh, since the new rows replace Dsh.Data before the
        /// grid is updated.
        /// </summary>
        protected void ReloadFilterSettings()
        {
            Dsh.Data = ResolveFilterSettings();
            GridView.UpdateData(true);
        }

        protected void HideBindingEditor()
        {
            _bindingEditorContainer.Hide(true);
        }

        protected void ShowBindingEditor(CPViewBase view)
        {
            _bindingEditorContainer.Show(view, null);
        }

        public CPGridViewCellBase CreateSectionCell(CPGridView grid, CPCellPath path)
        {
            // Reuses a recycled header cell when one exists and creates one only on a miss, always
            // under the "sectionCell" identifier.
            CPGridViewItemSectionHeaderCell cell = (CPGridViewItemSectionHeaderCell)grid.DequeueReusableCellWithIdentifier("sectionCell");
            if (cell == null)
            {
                cell = new CPGridViewItemSectionHeaderCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "sectionCell");
            }

            // Dsh maps the section index to a localization key, and that key is translated for the
            // label.
            String key = Dsh.ResolveSectionKey(path.SectionIndex);

            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(key));

            return cell;
        }

        protected virtual void SetFilterTitle(String title)
        {
            // Keeps the field, the snapshot, the filter and the title bar in step, then lays out
            // again because the title's height can change.
            _fieldName = title;
            Snapshot.filterName = title;
            ((DashboardModel.GlobalFilter)Snapshot.GetFilter()).Title = title;
            TitleBar.Title = title;
            LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
        }

        protected override String GetUpdateButtonText()
        {
            // Returns create text for a filter built by the first constructor and update text for
            // one loaded from a snapshot.
            return isNewFilter ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateFilter) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateFilter);
        }
    }
}
