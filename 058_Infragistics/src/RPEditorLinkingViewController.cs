/*
 * Runs a modal link editor with a Dashboard tab and a URL tab; the Dashboard tab is added only
 * when the features delegate enables it. Each tab edits its own Action. The constructor keeps the
 * incoming action for the tab that matches its type and gives the other tab a clone with the
 * opposite type and a null URL and title. Each tab reports whether it can be saved, and only the
 * report from the visible tab changes the Save button. Saving adds a scheme to the URL if needed,
 * passes the visible tab's action to _editorClosedBlock and closes. The close button passes null
 * instead.
 */
using System;

namespace Infragistics
{
    public class RPEditorLinkingViewController : RPViewControllerBase
    {
        private CPIconLabelButton _doneButton;
        private CPButtonAreaView _buttonArea;
        private CPModalHeaderLabel _headerLabel;
        private CPTabbedView _tabbedView;
        private RPEditorLinkURLView _urlView;
        private RPEditorLinkDashboardView _dashView;
        private ObjectBlock _editorClosedBlock;
        private bool _isXmlaPretenderProvider;
        private CPList _fullPath;
        private Infragistics.ReportPlus.DashboardModel.Action _action;
        /// <summary>
        /// One of these two fields refers to the caller's action object itself, so edits on the
        /// matching tab change that object directly.
        /// </summary>
        private Infragistics.ReportPlus.DashboardModel.Action _dashAction;
        private Infragistics.ReportPlus.DashboardModel.Action _urlAction;
        private CPList _schema;
        private IDashboardDocument _currentDash;
        private bool _isEdit;
        private bool _canSave;
        private Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType _trigger;
        private WidgetViewFeaturesDelegate _featuresDelegate;
        public RPEditorLinkingViewController(string contextId, WidgetViewFeaturesDelegate featuresDelegate, CPList path, Infragistics.ReportPlus.DashboardModel.DashboardActionTriggerType trigger, IDashboardDocument currentDash, Infragistics.ReportPlus.DashboardModel.Action action, CPList schema, bool isEdit, ObjectBlock editorClosedBlock, bool isXmlaPretenderProvider) : base(contextId)
        {
            _featuresDelegate = featuresDelegate;
            _fullPath = path;
            _trigger = trigger;
            _currentDash = currentDash;
            _schema = schema;
            _isEdit = isEdit;
            _editorClosedBlock = editorClosedBlock;
            _isXmlaPretenderProvider = isXmlaPretenderProvider;
            _action = action;

            // A URL link keeps its own action for the URL tab and gives the Dashboard tab a clone
            // emptied of URL and title.
            if (action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.URL)
            {
                _urlAction = _action;
                _dashAction = (Infragistics.ReportPlus.DashboardModel.Action)_action.Clone();
                _dashAction.Type = Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard;
                _dashAction.Url = null;
                _dashAction.Title = null;
            }
            else
            {
                // Any other type keeps the action for the Dashboard tab. The URL tab gets a clone
                // switched to URL, with no URL or title and with the original's target.
                _dashAction = _action;
                _urlAction = (Infragistics.ReportPlus.DashboardModel.Action)_action.Clone();
                _urlAction.Type = Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.URL;
                _urlAction.Url = null;
                _urlAction.Title = null;
                _urlAction.Target = _action.Target;
            }
        }
        private bool IsDashboardLinkingEditorEnabled()
        {
            return _featuresDelegate != null && _featuresDelegate.IsDashboardLinkingEditorEnabled();
        }
        public override void LoadSubviews()
        {
            base.LoadSubviews();
            _headerLabel = new CPModalHeaderLabel(this.ContextId, "headerLabel", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LinkHeader), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LinkSubHeader));
            _headerLabel.ShowSeparator = true;
            this.AddSubview(_headerLabel);

            _tabbedView = new CPTabbedView(this.ContextId);

            // The dashboard view reports with tab index 0 and the URL view with
            // GetOpenUrlTabIndex. CanSaveChanged compares these indices with the visible page.
            _dashView = new RPEditorLinkDashboardView(this.ContextId, _featuresDelegate, _fullPath, _trigger, _dashAction, _schema, _currentDash, (o, e) =>
            {
                EditFilter((EditFilterItem)o, (bool)e);
            }, (o) =>
            {
                CanSaveChanged(0, o);
            });
            _urlView = new RPEditorLinkURLView(this.ContextId, _urlAction, _schema, _trigger, (o) =>
            {
                CanSaveChanged(GetOpenUrlTabIndex(), o);
            });

            _tabbedView.SetHeaderColor(this.CurrentTheme.MainBackgroundColor.Native);
            _tabbedView.HeaderHeight = this.CurrentTheme.LargeHitSize;
            _tabbedView.SetSeparatorSize(0.0);
            _tabbedView.AddTabNavigatedHandler((o) =>
            {
                TypeChanged(o);
            });

            // With the feature off, only the URL tab is added and it sits at index 0.
            // GetOpenUrlTabIndex follows this rule.
            if (IsDashboardLinkingEditorEnabled())
            {
                _tabbedView.AddItem(_dashView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Dashboard));
            }

            _tabbedView.AddItem(_urlView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.URL));

            this.View.AddSubview(_tabbedView);

            _buttonArea = new CPButtonAreaView(this.ContextId);
            // LayoutSubviews uses the button area's calculated height, so a change in its size has
            // to trigger a new layout.
            _buttonArea.NotifySizeChangedBlock = () =>
            {
                this.TriggerLayout();
            };
            this.View.AddSubview(_buttonArea);

            // The button reads "save" when editing an existing link and "create" for a new one.
            String loc = _isEdit ? EMLocalizationKeys.SaveLink : EMLocalizationKeys.CreateLink;
            _doneButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(loc), (x, y) =>
            {
                SaveDashboardLink();
            }, CPIconButtonStyle.DestructivePrimaryAction);
        }
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            // The first tab shown matches the original action's type. Index 0 is the Dashboard tab
            // only when that feature is on.
            if (_action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard)
            {
                _tabbedView.NavigateToItem(0, false);
            }
            else
            {
                _tabbedView.NavigateToItem(GetOpenUrlTabIndex(), false);
            }

            this.Title = NativeEMLocalizeUtil.Localize(_isEdit ? EMLocalizationKeys.EditLink : EMLocalizationKeys.NewLink);
            this.TitleIcon = EMIcons.Icons().GetLinkIcon();

            CPIconLabelButton cancelButton = this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
            {
                // Passing null tells the caller nothing was saved.
                _editorClosedBlock(null);
                Close();
            });
            AddRightBarButtonItem(cancelButton);

            // _canSave is still false here unless a view has already reported, so the button
            // starts disabled.
            UpdateButtonState();
        }
        private int GetOpenUrlTabIndex()
        {
            return IsDashboardLinkingEditorEnabled() ? 1 : 0;
        }
        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                return EscapeKeyCloseMode.WhenVisible;
            }
        }
        /// <summary>
        /// Answering yes closes the editor without calling _editorClosedBlock.
        /// </summary>
        protected override void AskToClose()
        {
            CPPopupManager.Ask(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), this.CurrentTheme.ErrorColor.Native, null, (o) =>
            {
                Close();
            }, null);
        }
        /// <summary>
        /// After a tab switch, passing -1 makes CanSaveChanged apply the newly shown tab's state,
        /// whatever its index.
        /// </summary>
        private void TypeChanged(int tabIndex)
        {
            if (tabIndex == GetOpenUrlTabIndex())
            {
                CanSaveChanged(-1, _urlView.CanSave());
            }
            else
            {
                CanSaveChanged(-1, _dashView.CanSave());
            }
        }
        private void SaveDashboardLink()
        {
            //possible that someone just typed www.google.com or google.com without the http
            if(_urlAction.Url != null && !_urlAction.Url.StartsWith("http://") && !_urlAction.Url.StartsWith("https://"))
            {
                _urlAction.Url = "http://" + _urlAction.Url;
            }
            // The page visible at the moment of saving decides which of the two actions is
            // returned.
            _editorClosedBlock(_tabbedView.GetCurrentPageIndex() == GetOpenUrlTabIndex() ? _urlAction : _dashAction);
            Close();
        }
        private void UpdateButtonState()
        {
            // Views can report before LoadSubviews creates the button. In that case only _canSave
            // is updated, and ViewDidLoad applies it to the button later.
            if(_doneButton != null)
            {
                if (_canSave)
                {
                    _doneButton.Enable();
                }
                else
                {
                    _doneButton.Disable();
                }
                UpdateScreen();
            }
        }
        private void UpdateScreen()
        {
            // Skips layout until the view has a non-zero size.
            if(this.View.CurrentHeight > 0 && this.View.CurrentWidth > 0)
            {
                this.LayoutSubviews(this.View.CurrentWidth, this.View.CurrentHeight);
            }
        }
        private void CanSaveChanged(int tabIndex, bool canSave)
        {
            // A report from a tab that is not visible is ignored. For example, if the URL tab at
            // index 1 reports while page 0 is shown, the button does not change.
            if (tabIndex == -1 || tabIndex == _tabbedView.GetCurrentPageIndex())
            {
                _canSave = canSave;
                // This checks the original action's type, not the visible tab. With the dashboard
                // editor off and an original Dashboard link, even a valid URL tab at index 0 keeps
                // Save disabled.
                if (_canSave && _action.Type == Infragistics.ReportPlus.DashboardModel.DashboardActionTargetType.Dashboard && !IsDashboardLinkingEditorEnabled())
                {
                    _canSave = false;
                }
                UpdateButtonState();
            }
        }
        private void EditFilter(EditFilterItem item, bool isEdit)
        {
            RPLinkingFilterEditorViewController filterVC = new RPLinkingFilterEditorViewController(this.ContextId, item.Filter, item.TargetDashboard, _currentDash, _trigger, item.Action, _schema, isEdit, (o) =>
            {
                FilterConnected(o);
            }, _isXmlaPretenderProvider);
            this.NavigationController.PushViewController(filterVC, true);
        }
        /// <summary>
        /// A null result from the filter editor leaves the current dashboard action unchanged. A
        /// non-null result replaces it both here and in the dashboard view, so the next save
        /// returns it.
        /// </summary>
        private void FilterConnected(object action)
        {
            if (action != null)
            {
                _dashAction = (Infragistics.ReportPlus.DashboardModel.Action) action;
                _dashView.ActionUpdated(_dashAction);
            }
        }
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            // The header starts at Padding10, the button area is pinned to the bottom and the tabs
            // fill the space between. For example, h = 600, Padding10 = 10, a header 50 high and
            // buttons 60 high give tabs at y = 60 with height 600 - 60 - 60 = 480.
            double y = CurrentTheme.Padding10;

            _headerLabel.CalculateSizeToFit(w);
            double hlheight = _headerLabel.GetCalculatedHeight();
            View.MeasureView(_headerLabel, 0, y, w, hlheight, 1.0);
            y += hlheight;

            double buttonHeight = _buttonArea.GetCalculatedHeight(w);
            View.MeasureView(_buttonArea, 0, h - buttonHeight, w, buttonHeight, 1.0);

            View.MeasureView(_tabbedView, 0, y, w, h - y - buttonHeight, 1.0);
        }
        public override void Unload()
        {
            base.Unload();
            if(_dashView != null)
            {
                // Lets the dashboard view release the linked dashboard it still holds.
                _dashView.Unload();
            }
        }
        protected override bool CustomNavBarExeperience
        {
            get
            {
                return true;
            }
        }
        protected override bool HasTitleIcon
        {
            get
            {
                return true;
            }
        }
    }
}
