/*
 * Hosts a filter value editor: a grid of selectable values, an Apply button, and two alternative
 * error panels that replace the grid when loading fails. The constructor keeps the caller's
 * FilterInfoSnapshot as OriginalSnapshot and hands a clone to the grid for editing. ViewDidLoad
 * builds the grid over a FilterEditorGridDSH whose rows come from CreateData, either at once or
 * after LoadValuesBlock has run and DataReady or DataLoadingFailed is called. _filterErrorState is
 * the shared switch: the error handlers set it and LayoutSubviews reads it to decide which view is
 * shown and laid out. Apply hands both snapshots to ApplyFiltersBlock and closes the controller.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;

namespace Infragistics
{
    public class FilterEditorViewControllerBase : RPViewControllerBase, CPGridViewCellSetupDelegate, CPCheckedItemStateDelegate
    {
        #region Data Members

        public string TitleText;

        protected FilterInfoSnapshot Snapshot { get; set; }
        protected FilterInfoSnapshot OriginalSnapshot { get; set; }
        private CPButtonAreaView _buttonArea;
        protected CPIconLabelButton _applyButton;

        /// <summary>
        /// Holds one of the RPErrorStateViewUtility ERROR_STATE_ constants; it starts hidden, is
        /// set by ShowErrorMessage, ShowPlugEmptyState and ShowFileNotFoundError, and is read by
        /// LayoutSubviews to pick the visible view.
        /// </summary>
        private int _filterErrorState;
        private RPLabelErrorStateView _filterErrorStateLabel;
        private RPButtonErrorStateView _filterErrorStateButtons;

        /// <summary>
        /// ApplyFiltersBlock receives the original and the edited snapshot; LoadValuesBlock
        /// receives this controller and the edited snapshot, so it can report back through
        /// DataReady or DataLoadingFailed.
        /// </summary>
        protected DoubleObjectBlock ApplyFiltersBlock;
        protected DoubleObjectBlock LoadValuesBlock;

        public bool ApplyButtonIsVisible = true;
        /// <summary>
        /// True from LoadValues until DataReady or DataLoadingFailed; ViewWillAppear shows the
        /// progress indicator while it is set.
        /// </summary>
        protected bool _loadingData;

        /// <summary>
        /// Kept separately so a value set through AlwaysBounceVertical before the grid exists is
        /// applied when ViewDidLoad creates the grid.
        /// </summary>
        private bool _bounceVertical = true;

        private FilterEditorGridDSH _dsh;
        private CPGridView _filterValuesGrid;
        protected WidgetViewDelegate _dbDelegate;

        #endregion // Data Members

        #region Constructors

        public FilterEditorViewControllerBase(string contextId, FilterInfoSnapshot info, WidgetViewDelegate dbDelegate,
                                              DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId)
        {
            this.ApplyFiltersBlock = applyBlock;
            this.LoadValuesBlock = loadDataBlock;
            this.OriginalSnapshot = info;
            // Edits go to a clone built by FilterInfoSnapshot's copy constructor; this class never
            // writes to OriginalSnapshot, which is passed back next to the clone when Apply runs.
            this.Snapshot = info.Clone();
            _dbDelegate = dbDelegate;

            _filterErrorState = RPErrorStateViewUtility.ERROR_STATE_HIDDEN;
        }

        #endregion // Constructors

        #region Base Class Overrides
        
        public override bool HasNavBar
        {
            get
            {
                return false;
            }
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // For single-selection filters this records the first selected value as
            // previouslySelectedItem, so the first new pick replaces it.
            Snapshot.CreateSelectedItems();

            _dsh = new FilterEditorGridDSH(ContextId, new CPGridViewColumnDefinition(ContextId, this, (string id) => { return CreateNewCell(id); }));
            
            // The data source works on the edited clone, not on OriginalSnapshot.
            _dsh.filterInfo = Snapshot;

            _filterErrorStateLabel = new RPLabelErrorStateView(ContextId);
            _filterErrorStateLabel.SetTheme(Theme);
            _filterErrorStateLabel.IsHidden = true;
            AddSubview(_filterErrorStateLabel);

            _filterErrorStateButtons = new RPButtonErrorStateView(ContextId, CPPopupPosition.None);
            _filterErrorStateButtons.SetTheme(Theme);
            _filterErrorStateButtons.IsHidden = true;
            AddSubview(_filterErrorStateButtons);

            // Already loaded values, or no loader at all, build the rows right here; otherwise
            // LoadValues runs and the rows are built when DataReady calls UpdateFilterGrid.
            if (Snapshot.isLoaded || LoadValuesBlock == null)
            {
                _dsh.Data = CreateData();
            }
            else
            {
                LoadValues();
            }

            _filterValuesGrid = new CPGridView(ContextId);

            _filterValuesGrid.HeaderHeight = 0;
            _filterValuesGrid.RowSeparatorHeight = 0;
            // Rows and section headers share the theme's medium hit size.
            _filterValuesGrid.RowHeight = _filterValuesGrid.SectionHeaderHeight = CurrentTheme.MediumHitSize;
            _filterValuesGrid.RowSpacing = CELL_SPACING;
            _filterValuesGrid.ColumnSpacing = CELL_SPACING;
            _filterValuesGrid.SetScrollBarVisiblitity(false, true);
            _filterValuesGrid.AlwaysBounceHorizontal = false;
            _filterValuesGrid.AlwaysBounceVertical = _bounceVertical;

            _filterValuesGrid.SetDataSource(_dsh);

            View.AddSubview(_filterValuesGrid);

            _buttonArea = new CPButtonAreaView(ContextId);
            // The apply handler passes the original and edited snapshots to ApplyFiltersBlock when
            // one was given, and closes the controller in either case.
            _applyButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Apply), 
                (x, y)=> {
                if (this.ApplyFiltersBlock != null)
                {
                    this.ApplyFiltersBlock(OriginalSnapshot, this.Snapshot);
                }
                Close();
            }, CPIconButtonStyle.Quiet);

            View.AddSubview(_buttonArea);
        }

        public override void ViewWillAppear(bool animated)
        {
            base.ViewWillAppear(animated);

            // ViewDidLoad may already have started a load; the progress indicator is shown once
            // the view is about to appear.
            if (_loadingData)
            {
                ProgressHelper.ShowProgress(View);
            }
        }

        /// <summary>
        /// Completion path for LoadValues: clears the loading flag, hides progress, re-derives
        /// previouslySelectedItem from the loaded snapshot and rebuilds the rows and layout.
        /// </summary>
        public virtual void DataReady()
        {
            _loadingData = false;

            ProgressHelper.HideProgress(View, false);
            
            Snapshot.CreateSelectedItems();
            UpdateFilterGrid();
        }

        /// <summary>
        /// Only switches the state to the label panel and fills it; the panel becomes visible after
        /// LayoutContent runs, as DataLoadingFailed does.
        /// </summary>
        public void ShowErrorMessage(string errorMessage)
        {
            _filterErrorState = RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE;

            _filterErrorStateLabel.SetActionEmptyState(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error, errorMessage, null, null, null);
        }

        public virtual void DataLoadingFailed(ReportPlusError error)
        {
            _loadingData = false;

            ProgressHelper.HideProgress(View, false);

            // Embedded hosts get FILE_ACCESS_REQUEST, which no branch below matches, so they always
            // show the generic error label, as WidgetView does for embedded errors.
            ReportPlusErrorCode code = SdkUtility.IsEmbedded() ? ReportPlusErrorCode.FILE_ACCESS_REQUEST : error.ErrorCode;
            // Picks one of three panels: a missing or disabled data source shows the connect
            // panel, a file missing at the source shows the file-not-found panel, and anything
            // else shows the label with the error's message, or the localized Error text when that
            // message is null or empty.
            if (code == ReportPlusErrorCode.ERROR_NO_DATA_DS ||
                code == ReportPlusErrorCode.ERROR_DATA_SOURCE_DISABLED)
            {
                ShowPlugEmptyState(error);
            }
            else if (code == ReportPlusErrorCode.FILE_NOT_FOUND_ON_SOURCE)
            {
                ShowFileNotFoundError(error);
            }
            else
            {
                string message = CPStringUtility.IsNullOrEmpty(error.ErrorMessage) ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error) : error.ErrorMessage;
                ShowErrorMessage(message);
            }

            // Layout is what hides the grid's Apply button and reveals the chosen panel.
            LayoutContent();
        }

        /// <summary>
        /// Any filter that is not an XmlaGlobalFilter is cast to TabularGlobalFilter, so another
        /// type throws InvalidCastException; for tabular filters the resource item's title wins
        /// over the data source item's own title.
        /// </summary>
        private string GetDsItemNameFromFilter()
        {
            if (Snapshot.GetFilter() is XmlaGlobalFilter)
            {
                return ((XmlaGlobalFilter)Snapshot.GetFilter()).DataSourceItem.Title;
            }
            else
            {
                TabularGlobalFilter tgf = (TabularGlobalFilter)Snapshot.GetFilter();
                if (tgf.DataSpec.DataSourceItem.ResourceItem != null)
                {
                    return tgf.DataSpec.DataSourceItem.ResourceItem.Title;
                }
                else
                {
                    return tgf.DataSpec.DataSourceItem.Title;
                }
            }
        }


        /// <summary>
        /// Builds the connect panel from the data source whose id the error carries; when found,
        /// the primary action configures that provider and calls AddAccount, and when not found it
        /// shows a provider-cannot-be-detected text with no icon and a null action.
        /// </summary>
        private void ShowPlugEmptyState(ReportPlusError error)
        {
            _filterErrorState = RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE;
            BaseDataSource ds = Snapshot.dashboard.GetDataSource(error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID));
            bool canRequestAccess = RVUtility.Utility(ContextId).CanUserRequestAccessToDashboardAuthor(Snapshot.dashboard, ds, null);
            
            string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoAccessDataTitle);
            string body = "";

            CPList parameters = new CPList();
            // The data source item name becomes the single interaction trigger parameter of the
            // panel's message.
            InteractionTrigger link = new InteractionTrigger(GetDsItemNameFromFilter(), null);
            parameters.Add(link);

            ObjectBlock action = null;
            if (ds != null)
            {
                body = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDs);
                // The localized template's %@ placeholder is replaced by the localized provider
                // name.
                body = NativeStringUtility.Replace(body, "%@", NativeEMLocalizeUtil.Localize(ds.Provider));
                action = (object o) => AddAccount(error);
            }
            else
            {
                body = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ProviderCannotBeDetected);
            }

            PathIcon icon = ds != null ? DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(ds.Provider).Icon : null;
            _filterErrorStateButtons.SetPrimaryAction(icon, body, action);

            // Request access appears as a secondary button only when the user may ask the
            // dashboard author; the last SetParameters argument is the negation of that same flag.
            if (canRequestAccess)
            {
                _filterErrorStateButtons.SetSecondaryAction(null,
                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                    (o) => GetInvaidLinksAndShowModal());
            }
            
            _filterErrorStateButtons.SetParameters(EMIcons.Icons().GetPlugIcon(), EMLocalizationKeys.Connect, message, parameters, null, !canRequestAccess);
        }

        /// <summary>
        /// The missing item's name from the error becomes the message parameter; the panel falls
        /// back to a plain label when neither adding an account nor requesting access is possible.
        /// </summary>
        private void ShowFileNotFoundError(ReportPlusError error)
        {
            string message = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FileNotFoundTitle);

            CPList parameters = new CPList();
            parameters.Add(new InteractionTrigger(error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_FOUND), null));
            bool showAdd = !SdkUtility.IsEmbedded();
            // True only when the error carries the not-match-accounts entry set to
            // EngineConstants.TRUE; it adds the CheckSelectedAccount subtext below.
            bool matchErrors = error.ContainsAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS) && error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS).Equals(EngineConstants.TRUE);
            bool canShowAddButton = showAdd && error.ContainsAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS) ? (error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_NOT_MATCH_ACCOUNTS).Equals(EngineConstants.TRUE)) : true;
            string dsId = error.GetAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_DS_ID);
            // The data source id may be absent, in which case ds stays null and the request-access
            // check receives null.
            BaseDataSource ds = dsId != null ? Snapshot.dashboard.GetDataSource(dsId) : null; 
            bool canRequestAccess = RVUtility.Utility(ContextId).CanUserRequestAccessToDashboardAuthor(Snapshot.dashboard, ds, null);

            if (!canRequestAccess && !canShowAddButton)
            {
                _filterErrorState = RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE;
                _filterErrorStateLabel.SetActionEmptyState(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error,
                     message, null, parameters, null);
            }
            else
            {
                // The subtext stays hidden unless both the add button and the request-access
                // secondary action are shown.
                bool hideToolSubtext = true;
                _filterErrorState = RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE;

                if (canShowAddButton)
                {
                    string body = "";
                    ObjectBlock action = null;
                    if (ds != null)
                    {
                        body = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureDs);
                        body = NativeStringUtility.Replace(body, "%@", NativeEMLocalizeUtil.Localize(ds.Provider));
                        action = (object o) => AddAccount(error);
                    }
                    else
                    {
                        body = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ProviderCannotBeDetected);
                    }

                    PathIcon icon = ds != null ? DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(ds.Provider).Icon : null;
                    _filterErrorStateButtons.SetPrimaryAction(icon, body, action);
                    if (canRequestAccess)
                    {
                        hideToolSubtext = false;
                        _filterErrorStateButtons.SetSecondaryAction(null,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                            (o) => GetInvaidLinksAndShowModal());
                    }
                }
                else
                {
                    // Without the add button, requesting access becomes the only action, placed as
                    // the primary one.
                    _filterErrorStateButtons.SetPrimaryAction(null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CloudFileRequestAccess),
                        (o) => GetInvaidLinksAndShowModal());
                }

                _filterErrorStateButtons.SetParameters(EMIcons.Icons().GetErrorAlertIcon(), EMLocalizationKeys.Error, message,
                      parameters, matchErrors ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CheckSelectedAccount) : null, hideToolSubtext);
            }
        }

        /// <summary>
        /// Passes the root view, the button panel and the dashboard to
        /// _dbDelegate.SendRequestAccess; used by every request-access button in both panels.
        /// </summary>
        private void GetInvaidLinksAndShowModal()
        {
            _dbDelegate.SendRequestAccess(RVUtility.RootView(ContextId), _filterErrorStateButtons, Snapshot.dashboard);
        }

        /// <summary>
        /// Primary action of both error panels when a data source was found; the base version only
        /// closes the editor.
        /// </summary>
        protected virtual void AddAccount(ReportPlusError error)
        {
            Close();
        }

        #endregion // Base Class Overrides

        #region Layout
        protected void LayoutContent()
        {
            LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
        }

        /// <summary>
        /// Sets _loadingData and disables Apply, then hands this controller and the edited snapshot
        /// to LoadValuesBlock, which must not be null when this runs.
        /// </summary>
        protected virtual void LoadValues()
        {
            _loadingData = true;

            SetApplyButtonEnabledState(false);

            LoadValuesBlock(this, Snapshot);
        }

        public override void LayoutSubviews(double w, double h)
        {
            LayoutSubviews(0, 0, w, h);
        }

        /// <summary>
        /// Lays out one of three things, chosen by _filterErrorState: the label panel or the button
        /// panel filling the whole w by h area, or the grid with the button area at the bottom.
        /// Apply is hidden whenever an error panel shows or ApplyButtonIsVisible is false. Example:
        /// y = 0, h = 600 and MediumHitSize = 40 with Apply visible give a grid 560 high starting
        /// at 0; with Apply hidden it is 600 high.
        /// </summary>
        public virtual void LayoutSubviews(double x, double y, double w, double h)
        {
            double offset = y;
            double toolAreaHeight = CurrentTheme.MediumHitSize;

            _filterErrorStateLabel.IsHidden = _filterErrorState != RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE;
            _filterErrorStateButtons.IsHidden = _filterErrorState != RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE;
            _applyButton.IsHidden = !ApplyButtonIsVisible || _filterErrorState != RPErrorStateViewUtility.ERROR_STATE_HIDDEN;

            if (_filterErrorState == RPErrorStateViewUtility.ERROR_STATE_LABEL_TYPE)
            {
                MeasureView(_filterErrorStateLabel, 0, 0, w, h, 1);
                _filterErrorStateLabel.BringToFront();
            }
            else if (_filterErrorState == RPErrorStateViewUtility.ERROR_STATE_BUTTON_TYPE)
            {
                MeasureView(_filterErrorStateButtons, 0, 0, w, h, 1);
                _filterErrorStateButtons.BringToFront();
            }
            else
            {
                _filterValuesGrid.IsHidden = false;
                double height = (ApplyButtonIsVisible) ? h - offset - toolAreaHeight : h - offset;

                if (ApplyButtonIsVisible)
                {
                    // The button area uses its own calculated height and is pinned to the bottom
                    // edge, while the grid shrinks by toolAreaHeight.
                    double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
                    View.MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
                }

                View.MeasureView(_filterValuesGrid, x, offset, w, height);
            }
        }
        #endregion //Layout

        #region FilterControllerCore

        /// <summary>
        /// Rebuilds the rows from CreateData, refreshes the grid and re-runs layout.
        /// </summary>
        public virtual void UpdateFilterGrid()
        {
            _dsh.Data = CreateData();

            _filterValuesGrid.UpdateData(true);

            LayoutContent();
        }

        /// <summary>
        /// Unlike the Apply button handler, this neither checks the block for null nor closes the
        /// controller.
        /// </summary>
        public virtual void ApplyFilters(DoubleObjectBlock applyBlock)
        {
            applyBlock(OriginalSnapshot, Snapshot);
        }

        public bool AlwaysBounceVertical
        {
            get { return _bounceVertical; }
            set
            {
                _bounceVertical = value;
                if (_filterValuesGrid != null)
                {
                    _filterValuesGrid.AlwaysBounceVertical = value;
                }
            }
        }

        /// <summary>
        /// Hierarchical filters get multi checkbox mode and flat ones single; every cell reports
        /// check changes back to this controller.
        /// </summary>
        protected virtual FilterEditorGridCell CreateNewCell(string id)
        {
            FilterEditorGridCell cell = new FilterEditorGridCell(ContextId, CPTheme.ItemGuideStyleMedium, id);

            if (Snapshot.hasHierarchy)
            {
                cell.EditMode = CPGridViewCheckBoxEditMode.Multi;
            }
            else
            {
                cell.EditMode = CPGridViewCheckBoxEditMode.Single;
            }
            cell.CheckedStateDelegate = (CPCheckedItemStateDelegate)this;
            return cell;
        }


        /// <summary>
        /// Example: 1 value gives "1 " plus LowerItem, while 0 or 5 values give the count plus
        /// LowerItems.
        /// </summary>
        public virtual string GetHeaderCellValueCountString()
        {
            int count = Snapshot.values.Count;
            if (count == 1)
            {
                return "1 " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerItem);
            }
            return count.ToString() + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerItems);
        }

        /// <summary>
        /// All-selected takes precedence over show-selected-only; otherwise the count of
        /// selectedFilterValues is shown, so 3 gives "3 " plus LowerSelected.
        /// </summary>
        public virtual string GetHeaderCellSelectedItemsCountString()
        {
            if (Snapshot.allItemsSelected)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerAllSelected);
            }
            if (Snapshot.showSelectedItemsOnly)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerShowAll);
            }
            return Snapshot.selectedFilterValues.Count.ToString() + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LowerSelected);
        }

        /// <summary>
        /// The base returns null, so the grid has no rows until a subclass supplies them.
        /// </summary>
        public virtual CPList CreateData()
        {
            return null;
        }

        #endregion

        #region CellSetup
        public virtual void CellClicked(CPGridViewCellBase cell) { }
        public void CellDataSet(CPGridViewCellBase cell) { }
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell) { return null; }
        #endregion

        #region CheckedItemStateDelegate
        public virtual void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected) { }
        /// <summary>
        /// Each cell's Data must be a FilterEditorCellInfo; any other type throws
        /// InvalidCastException.
        /// </summary>
        public virtual CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            return ((FilterEditorCellInfo)cell.Data).checkedState;
        }
        #endregion

        #region Selection 

        /// <summary>
        /// -1 means no matching value index in the base class.
        /// </summary>
        public virtual int GetValueIndexForSelectedItem(object selectedItem)
        {
            return -1;
        }

        #endregion //Selection

        #region EventHandlers
        public virtual void NavigateBack() { }
        #endregion

        #region Common Interface
        /// <summary>
        /// Does nothing while _applyButton has not been created.
        /// </summary>
        public void SetApplyButtonEnabledState(bool enabled)
        {
            if (_applyButton != null)
            {
                if (enabled)
                {
                    _applyButton.Enable();
                }
                else
                {
                    _applyButton.Disable();
                }
            }
        }

        public bool IsApplyButtonDisabled()
        {
            return _applyButton.IsDisabled();
        }
        #endregion

        #region Data Handling

        protected virtual void FilterDataReady(Object result, FilterInfoSnapshot snapshotBase) { }

        protected virtual void FilterDataError(Object error) { }

        protected virtual void FilterSelectedPathsReady(Object result, FilterInfoSnapshot snapshotBase) { }

        protected virtual void FilterSelectedPathsError(Object error) { }
        #endregion

        #region Properties
        /// <summary>
        /// Looked up on every read from the dashboard's ThemeId, so Snapshot.dashboard must be set
        /// before ViewDidLoad uses it.
        /// </summary>
        public DashboardTheme Theme
        {
            get
            {
                return DashboardThemeManager.Manager(ContextId).GetTheme(this.Snapshot.dashboard.ThemeId);
            }
        }
        #endregion

        #region Constants
        /// <summary>
        /// Each size is computed on every read by passing design units through Densify.
        /// </summary>
        public static double CELL_SPACING
        {
            get { return NativeUIUtility.Utility().Densify(2); }
        }
        public static double POPUP_WIDTH
        {
            get { return NativeUIUtility.Utility().Densify(320); }
        }

        public static double POPUP_HEIGHT
        {
            get { return NativeUIUtility.Utility().Densify(600); }
        }

        #endregion // Constants

    }
}
