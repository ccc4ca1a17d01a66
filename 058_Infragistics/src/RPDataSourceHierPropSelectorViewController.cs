/*
 * Base screen for picking an item from a data source's metadata over one or two levels, then
 * writing it into the data source. LoadData fills a grid with either the children of the data
 * source's root or, on a second level, the children of the parent item picked on the screen
 * before. On the first level of a two-level flow a tap pushes the screen built by
 * CreateNextViewController; otherwise a tap selects a radio row and enables Continue.
 * DoneButtonPressed checks the selection for a duplicate on a copy, then copies it into the data
 * source and passes a MetadataBrowserItem to the completion block. Subclasses supply the texts,
 * the cell icon, the copy step and the next screen.
 */
using System;


namespace Infragistics
{
    /// <summary>
    /// Implements the cell delegate so the grid calls back into CellClicked and CellDataSet;
    /// subclasses fill in the abstract members below.
    /// </summary>
    public abstract class RPDataSourceHierPropSelectorViewController : RPViewControllerBase, CPGridViewCellSetupDelegate
    {

        #region Member Variables
        protected Infragistics.ReportPlus.DashboardModel.BaseDataSource _dataSource;
        protected bool _isEditing;
        protected ObjectBlock _onCompleted;

        /// <summary>
        /// Last list fetched by LoadData, which also becomes the grid's rows.
        /// </summary>
        CPList _items;
        /// <summary>
        /// Created once in the constructor from the context and data source; every fetch in
        /// LoadData goes through it.
        /// </summary>
        IMetadataProviderNativeClient _metadataClient;

        CPModalHeaderLabel _navigationHeader;
        CPGridView _grid;
        CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

        CPIconLabelButton _doneButton;
        CPButtonAreaView _buttonArea;


        /// <summary>
        /// _singleLevel means the list is selectable directly; _firstLevelSelected means this is
        /// the second level, listing children of _parentItem; with both false this is a first level
        /// whose rows navigate onward.
        /// </summary>
        bool _singleLevel;
        bool _firstLevelSelected;
        /// <summary>
        /// Item chosen on the previous screen; LoadData reads it only when _firstLevelSelected is
        /// true and _singleLevel is false.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.MetadataItem _parentItem;
        /// <summary>
        /// Backing field of SelectedMetadataItem; set it through the property so the Continue
        /// button follows it.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.MetadataItem _selectedMetadataItem;
        #endregion // Member Variables

        protected abstract string LocalizedHeaderText { get; }
        protected abstract string LocalizedSubtitleText { get; }
        /// <summary>
        /// Writes whatever the subclass takes from the chosen item onto a data source;
        /// DoneButtonPressed calls it three times, once on a copy and once on each of two real
        /// targets.
        /// </summary>
        protected abstract void CopyProperties(Infragistics.ReportPlus.DataLayer.Api.MetadataItem fromMetadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource toDS);
        protected abstract string LocalizedNoElementsAlertTitle { get; }
        protected abstract string LocalizedNoElementsAlertMessage { get; }

        protected abstract string AccountErrorHeader { get; }
        protected abstract string AccountErrorMessage { get; }

        protected abstract string DataErrorHeader { get; }
        protected abstract string DataErrorMessage { get; }

        protected abstract PathIcon CellIcon { get; }

        /// <summary>
        /// CellClicked calls this with true for v and the tapped item, which the next screen
        /// receives as its parent.
        /// </summary>
        protected abstract ViewController CreateNextViewController(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted, bool v, Infragistics.ReportPlus.DataLayer.Api.MetadataItem cellData);

        #region Constructor
        public RPDataSourceHierPropSelectorViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing,
            ObjectBlock onCompleted, bool singleLevel, bool firstLevelSelected, Infragistics.ReportPlus.DataLayer.Api.MetadataItem item) :
            base(contextId)
        {
            _dataSource = dataSource;
            _isEditing = isEditing;
            _onCompleted = onCompleted;

            _singleLevel = singleLevel;
            _firstLevelSelected = firstLevelSelected;
            _parentItem = item;

            _metadataClient = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, _dataSource);
        }

        /// <summary>
        /// Starts a two-level flow at its first level, with no parent item.
        /// </summary>
        public RPDataSourceHierPropSelectorViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource, bool isEditing,
            ObjectBlock onCompleted) : this(contextId, dataSource, isEditing, onCompleted, false, false, null)
        {
        }
        #endregion // Constructor

        protected Infragistics.ReportPlus.DashboardModel.BaseDataSource DataSource { get { return _dataSource; } }
        protected Infragistics.ReportPlus.DataLayer.Api.MetadataItem ParentItem { get { return _parentItem; } }

        #region Overrides

        #region UIViewController

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            // The title depends only on whether an existing source is being edited.
            this.Title = _isEditing ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditDataSource) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewDataSource);
            this.TitleIcon = EMIcons.Icons().GetWidgetIcon();

            // Cancel button
            CPIconLabelButton button = base.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
            {
                Close();
            });

            this.AddRightBarButtonItem(button);
            button.SetAccessibilityName("dataSourceNavigator_button_close");

        }

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // Stacks the header at its fitted height, pins the button area to the bottom and gives
            // the grid the rest, inset by the theme padding on both sides. Example: w 400, h 600,
            // header 50, button area 80, padding 8 place the grid at x 8, y 50, with width 384 and
            // height 470.
            double scrollBarPadding = base.CurrentTheme.ResolvePaddingForModalGridContent(w);

            double y = 0;

            _navigationHeader.CalculateSizeToFit(w);
            double headerHeight = _navigationHeader.GetCalculatedHeight();
            View.MeasureView(_navigationHeader, 0, y, w, headerHeight);
            y += headerHeight;

            double areaHeight = _buttonArea.GetCalculatedHeight(w);

            View.MeasureView(_grid, scrollBarPadding, y, w - 2 * scrollBarPadding, h - y - areaHeight);
            View.MeasureView(_buttonArea, 0, h - areaHeight, w, areaHeight);
        }


        public override void LoadSubviews()
        {
            base.LoadSubviews();

            PointExecutionBlock popAction = new PointExecutionBlock((x, y) =>
            {
                BackClicked();
            });

            _navigationHeader = new CPModalHeaderLabel(ContextId, "header", LocalizedHeaderText, "", popAction);
            _navigationHeader.ShowSeparator = true;
            View.AddSubview(_navigationHeader);

            _grid = new CPGridView(ContextId);

            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.SelectionType = CPGridViewSelectionType.None;
            _grid.SetScrollBarVisiblitity(false, true);
            _grid.SetAccessibilityName("grid_NewDataSourceDialog");

            View.AddSubview(_grid);

            _buttonArea = new CPButtonAreaView(ContextId);
            // Layout runs again when the button area changes size, since the grid's height is
            // derived from the area's height.
            _buttonArea.NotifySizeChangedBlock = () =>
            {
                TriggerLayout();
            };
            View.AddSubview(_buttonArea);

            _doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueLabel), (x, y) =>
            {
                DoneButtonPressed();
            }, CPIconButtonStyle.WhiteWithBorderRounded);
            // Continue stays disabled until SelectedMetadataItem is set.
            _doneButton.Disable();
            _doneButton.SetAccessibilityName("button_DataSurceEditor_Done");

            // SetBackPressedAction is called on the header only when the navigation stack holds
            // more than one controller.
            if (NavigationController.ViewControllers.Count > 1)
            {
                _navigationHeader.SetBackPressedAction(new PointExecutionBlock((x, y) =>
                {
                    BackClicked();
                }));
            }

            // _dsh and _grid must exist before LoadData, because its callbacks end in SetData,
            // which writes to both.
            _dsh = GetDSH();

            LoadData();
        }

        public CPGridViewSingleFieldMultiColumnDataSourceHelper GetDSH()
        {
            // Cells come from CreateCell, so the cell type depends on the level this screen shows.
            CPGridViewSingleFieldMultiColumnDataSourceHelper dsh =
                new CPGridViewSingleFieldMultiColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, (identifier) =>
            {
                return CreateCell(identifier);
            }));

            return dsh;
        }

        #endregion

        #endregion

        public void EnableDone()
        {
            _doneButton.Enable();
            // Both toggles run layout again after changing the button.
            this.TriggerLayout();
        }

        public void DisableDone()
        {
            _doneButton.Disable();
            this.TriggerLayout();
        }

        public virtual void DoneButtonPressed()
        {
            // When a duplicate is found, the alert is shown and nothing completes, so the user
            // stays on this screen. The check runs on a copy holding the selection, so _dataSource
            // is left unchanged.
            var ds = new Infragistics.ReportPlus.DashboardModel.DataSource(_dataSource.ToJson());
            // The Continue button that calls this is enabled only while SelectedMetadataItem is
            // set, so the item is expected to be non-null here.
            CopyProperties(SelectedMetadataItem, ds);
            if (!IsDuplicatedDataSource(ds))
            {
                MetadataBrowserItem item = new MetadataBrowserItem();
                item.DataSource = _dataSource;

                // The selection is written into this screen's data source and into the data source
                // the selected item carries, before the item is wrapped for the completion block.
                CopyProperties(SelectedMetadataItem, _dataSource);
                CopyProperties(SelectedMetadataItem, SelectedMetadataItem.DataSource);

                item.DataSourceItemMetadata = new Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata(SelectedMetadataItem);

                _onCompleted(item);
            }
        }

        protected bool IsDuplicatedDataSource(Infragistics.ReportPlus.DashboardModel.BaseDataSource dataSource)
        {
            // Besides returning true, a duplicate makes this show the error alert, with the
            // existing source's Description in place of {0}; _isEditing is passed on to the
            // lookup.
            Infragistics.ReportPlus.DashboardModel.BaseDataSource duplicateDataSource = RVUtility.Utility(ContextId).GetDuplicatedDataSource(dataSource, _isEditing);
            if (duplicateDataSource != null)
            {
                string msg = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DuplicatedDataSourceMessage);
                msg = NativeStringUtility.Replace(msg, "{0}", duplicateDataSource.Description);

                CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), msg,
                                            null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);

                return true;
            }

            return false;
        }


        void LoadData()
        {
            // Two paths: a single level or a first level fetches the data source's root and then
            // its children, while a second level fetches the children of _parentItem directly.
            // Each failure shows an alert whose action pops this screen without animation.
            ProgressHelper.ShowProgress(View);

            if (_singleLevel || !_firstLevelSelected)
            {
                // The AccountId property fills %@ in the account error text; the cast throws if
                // the stored value is not a string.
                var email = (string)_dataSource.Properties.GetObjectValue("AccountId");
                _metadataClient.GetRoot(_dataSource,
                    (metadata) =>
                    {
                        var metadataItem = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)metadata;
                        _metadataClient.GetChildren(_dataSource, metadataItem,
                            (items) =>
                            {
                                _items = (CPList)items;

                                SetData(_items, email);
                            },
                            (error) =>
                            {

                                LoadDataFailed(AccountErrorHeader, NativeStringUtility.Replace(AccountErrorMessage, "%@", email),
                                      (o) =>
                                      {
                                          NavigationController.PopViewController(false);
                                      });

                            }
                        );
                    },
                    (error) =>
                    {
                        LoadDataFailed(AccountErrorHeader, NativeStringUtility.Replace(AccountErrorMessage, "%@", email),
                                (o) =>
                                {
                                    NavigationController.PopViewController(false);
                                });

                    }
                );
            }
            else
            {
                // The parent's display name fills %@ in the data error text.
                string accountName = _parentItem.DisplayName;
                _metadataClient.GetChildren(_parentItem.DataSource, _parentItem,
                    (items) =>
                    {
                        _items = (CPList)items;
                        SetData(_items, accountName);
                    },
                    (error) =>
                    {
                        LoadDataFailed(DataErrorHeader, NativeStringUtility.Replace(DataErrorMessage, "%@", accountName),
                                (o) =>
                                {
                                    NavigationController.PopViewController(false);
                                });

                    }
                );
            }
        }

        protected override CPViewBase InitialFocusElement
        {
            get { return _grid; }
        }
        protected override bool CustomNavBarExeperience { get { return true; } }

        protected override bool HideCustomBackButton { get { return true; } }

        protected override bool HasTitleIcon { get { return true; } }
        #region Data Loading

        protected virtual string ErrorButtonMessage { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NavigateBack); } }

        void LoadDataFailed(string title, string message, ObjectBlock action)
        {
            // Hides the spinner LoadData showed; the alert button uses ErrorButtonMessage, which
            // subclasses may override.
            ProgressHelper.HideProgress(View);


            CPPopupManager.AlertRich(View, title, message, null, ErrorButtonMessage, null, action);
        }

        void SetData(CPList items, string accountToShow)
        {
            // When the list is empty an alert is shown, but the grid is still bound to the empty
            // list below.
            ProgressHelper.HideProgress(View);

            // An empty single-level or first-level list means there is nothing to choose; the
            // alert's NavigateBack button pops this screen.
            if (items.Count == 0 && !_firstLevelSelected)
            {// we show a notification that no containers to show
                CPPopupManager.Alert(
                    View, LocalizedNoElementsAlertTitle, LocalizedNoElementsAlertMessage, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NavigateBack), null,
                    (obj) =>
                    {
                        NavigationController.PopViewController(false);
                    });
            }
            else if (items.Count == 0)
            {
                LoadDataFailed(_firstLevelSelected ? DataErrorHeader : AccountErrorHeader,
                    _firstLevelSelected ? NativeStringUtility.Replace(DataErrorMessage, "%@", accountToShow) : NativeStringUtility.Replace(AccountErrorMessage, "%@", accountToShow),
                    (o) =>
                    {
                        NavigationController.PopViewController(false);
                    });
            }

            _dsh.InvalidateData();
            _dsh.Data = items;

            // The helper is bound to the grid on every load, then the grid redraws.
            _grid.SetDataSource(_dsh);
            _grid.UpdateData();

        }

        CPGridViewCellBase CreateCell(string identifier)
        {
            // Radio cells where the list is selectable, chevron cells where a tap navigates;
            // CellClicked uses the same test.
            if (_singleLevel || _firstLevelSelected)
            {
                RPGridViewRadioButtonCell cell = new RPGridViewRadioButtonCell(ContextId, identifier);
                return cell;
            }
            else
            {
                RPItemIconCellWithChevronCell cell = new RPItemIconCellWithChevronCell(ContextId, identifier);

                cell.SetIcon(CellIcon);
                return cell;
            }
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem tappedItem = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)cell.Data;

            if (_singleLevel || _firstLevelSelected)
            {
                SelectedMetadataItem = tappedItem;
            }
            else
            {
                // Pushes the next level with animation, passing on the same data source, editing
                // flag and completion block, so Done on that screen completes the whole flow.
                NavigationController.PushViewController(CreateNextViewController(_dataSource, _isEditing, _onCompleted, true, tappedItem), true);
            }
        }

        /// <summary>
        /// These rows have no overflow menu.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell) { return null; }

        public virtual void CellDataSet(CPGridViewCellBase cell)
        {
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem itemData = (Infragistics.ReportPlus.DataLayer.Api.MetadataItem)cell.Data;

            // Only radio cells are filled here; chevron cells set their own text in their DataSet.
            if (cell is RPGridViewRadioButtonCell)
            {
                RPGridViewRadioButtonCell itemCell = (RPGridViewRadioButtonCell)cell;

                itemCell.TextLabel.SetText(itemData.DisplayName);
                itemCell.SetIcon(CellIcon);

                // The row shows as checked when its item == the current selection.
                bool selected = itemData == SelectedMetadataItem;
                itemCell.SetSelected(selected);
            }
        }
        #endregion

        #region Properties

        public Infragistics.ReportPlus.DataLayer.Api.MetadataItem SelectedMetadataItem
        {
            get { return _selectedMetadataItem; }
            set
            {
                // Null disables Continue; any other value enables it.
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
        #endregion

    }



    /// <summary>
    /// List cell for rows that navigate: the item icon and name, with a chevron on the right in the
    /// theme's foreground color.
    /// </summary>
    public class RPItemIconCellWithChevronCell : CPGridViewItemIconCell
    {
        PathIconView _selectIconView;

        public RPItemIconCellWithChevronCell(string contextId, string identifier) : base(contextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, identifier)
        {
            SetCornerRadius(0);

            _selectIconView = new PathIconView(ContextId);
            _selectIconView.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            _selectIconView.SetIntColor(CurrentTheme.ForegroundColor.Color);

            ContentContainer.AddSubview(_selectIconView);
        }

        /// <summary>
        /// Reports right-side content; LayoutRightContentArea below places the chevron at the x it
        /// is given.
        /// </summary>
        public override bool HasRightContent { get { return true; } }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);

            LayoutIcon(_selectIconView, 0, 0, x, guide);
        }


        protected override void DataSet()
        {
            base.DataSet();

            // Data must be a MetadataItem, and its DisplayName becomes the label.
            TextLabel.SetText(((Infragistics.ReportPlus.DataLayer.Api.MetadataItem)Data).DisplayName);
        }
    }

}
