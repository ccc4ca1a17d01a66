using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
namespace Infragistics
{
    /// <summary>
    /// Defines the user interface for date-based filters.
    /// </summary>
    /// 
    /// This categorized list view provides access to the rule editor, the custom date range
    /// and the connected widgets categories.
    public class DateFilterSettingsViewController : GlobalFilterSettingsEditorViewControllerBase
    {
        /**
          * The date filter being edited.
          */
        private DateGlobalFilter _dateGlobalFilter;

        /// <summary>
        /// Lists the widgets connected to this filter and hosts their binding editors.
        /// </summary>
        private ConnectedWidgetsView _connectedWidgets;
        /// <summary>
        /// Id of the open date picker popup, kept so a date selection can close it.
        /// </summary>
        private string _popupId;
        /// <summary>
        /// Inits with the string dataClientFactory, string contextId, FiltersInEditModeDelegate filterDelegate, WidgetEditorDelegate editorDelegate, DoubleObjectBlock filterUpdated, and ExecutionBlock cancelAction.
        /// </summary>
        /// 
        /// <param name="dataClientFactory">The IDataClientFactory to be used to return appropriate types of data clients, when needed.</param>
        /// <param name="contextId">The context id.</param>
        /// <param name="filterDelegate">The FiltersInEditModeDelegate that facilitates the communication with the main editor view controller.</param>
        /// <param name="editorDelegate">The WidgetEditorDelegate with which the view controller can communicate.</param>
        /// <param name="filterUpdated">The action triggered when the filter has been updated.</param>
        /// <param name="cancelAction">The action triggered when the user cancels editing.</param>
        public DateFilterSettingsViewController(IDataClientFactory dataClientFactory, string contextId, FiltersInEditModeDelegate filterDelegate, WidgetEditorDelegate editorDelegate, DoubleObjectBlock filterUpdated, ExecutionBlock cancelAction) :
            base(contextId, filterDelegate, editorDelegate, null, null, null, null, filterUpdated, cancelAction, dataClientFactory)
        {
            // Both constructors share this setup. It needs the Snapshot, which the base sets up.
            this.CreateSettingsVVelviDex();
        }

        /// <summary>
        /// Constructs a new instance of the DateFilterSettingsViewController class with the dataClientFactory, contextId, filterDelegate, editorDelegate, filterUpdated, cancelAction and current FilterInfoSnapshot instance.
        /// Call ViewDidLoad() to fully initialize this instance.
        /// </summary>
        /// 
        /// <param name="dataClientFactory">The IDataClientFactory to be used to return appropriate types of data clients, when needed.</param>
        /// <param name="contextId">The context id.</param>
        /// <param name="filterDelegate">The FiltersInEditModeDelegate that facilitates the communication with the main editor view controller.</param>
        /// <param name="editorDelegate">The WidgetEditorDelegate with which the view controller can communicate.</param>
        /// <param name="filterUpdated">The action triggered when the filter has been updated.</param>
        /// <param name="cancelAction">The action triggered when the user cancels editing.</param>
        /// <param name="snapshot">The FilterInfoSnapshot instance of the filter being edited.</param>
        public DateFilterSettingsViewController(IDataClientFactory dataClientFactory, string contextId, FiltersInEditModeDelegate filterDelegate, WidgetEditorDelegate editorDelegate, FilterInfoSnapshot snapshot, DoubleObjectBlock filterUpdated, ExecutionBlock cancelAction) :
            base(contextId, filterDelegate, editorDelegate, snapshot, filterUpdated, cancelAction, dataClientFactory)
        {
            this.CreateSettingsVVelviDex();
        }

        /// <summary>
        /// Allows the ViewDidLoad method to initialize the CPViewController instance.
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

         
                // The help button is added only outside embedded use.
                if (!SdkUtility.IsEmbedded())
                {
                    CPIconLabelButton info = base.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(),
                             (x,  y) => OpenHelp());
                    this.AddRightBarButtonItem(info);
                }
            
        }
        private void CreateSettingsVVelviDex()
        {
            this._connectedWidgets = new ConnectedWidgetsView(this.dataClientFactory, this.ContextId, this.FilterDelegate, this.EditorDelegate, new ExecutionBlock(() =>
            {
                this.ReloadFilterSettings();
            }), this.Snapshot, new ObjectBlock((obj) =>
            {

                var view = (CPViewBase)obj;
                this.ShowBindingEditor(view);
            }), new ExecutionBlock(() => HideBindingEditor()));
            // Lets the connected widgets view find this controller to present its editors.
            this._connectedWidgets.GetParentViewController = new ObjectExecutionBlock(() => { return this; });
            // The snapshot's filter is assumed to be a DateGlobalFilter. Any other type throws
            // here.
            this._dateGlobalFilter = (DateGlobalFilter)this.Snapshot.GetFilter();

        }
        /// <summary>
        /// Called when a filter is being edited and a snapshot instance is create based on the FilterInfoSnapshot(@FilterInfo) dataSnapshot.
        /// </summary>
        /// 
        /// <returns>A new instance of GlobalFilterSnapshot.</returns>
        protected override FilterInfoSnapshot CreateSnapshot()
        {
            var snapshot = new GlobalFilterSnapshot()
            {
                dashboard = base.FilterDelegate.GetCurrentDashboard(),

            };
            snapshot.themeId = snapshot.dashboard.ThemeId;
            snapshot.selectedFilterValues = new CPList();
            // A new filter starts on year-to-date, matching the rule set in CreateFilter.
            snapshot.selectedFilterValues.Add(FiltersUtility.Utility(this.ContextId).ConvertDateRuleTypeToString(DashboardDateRuleType.YearToDate));

            snapshot.isGlobalFilter = true;
            snapshot.isDateFilter = true;
            snapshot.isTimeFilter = false;
            snapshot.hasHierarchy = false;
            snapshot.isDynamic = true;
            snapshot.isInEditMode = true;
            snapshot.useDashboardBackground = true;
            snapshot.useApplicationTheme = false;
            return snapshot;
        }

        /// <summary>
        /// Allows the CreateFilter method to create a new GlobalFilter.
        /// </summary>
        /// 
        /// <returns>An instance of DashboardDateGlobalFilter.</returns>
        protected override System.Object CreateFilter()
        {
            var dateGlobalFilter = new DateGlobalFilter();
            // New filters always take the main date filter id.
            dateGlobalFilter.Id = DateGlobalFilter.MainDateGlobalFilterId;
            dateGlobalFilter.RuleType = DashboardDateRuleType.YearToDate;
            this.Snapshot.SetFilter(dateGlobalFilter);
            return dateGlobalFilter;
        }

        /// <summary>
        /// Returns the filter title.
        /// </summary>
        /// <returns>The filter title.</returns>
        protected override string GetFilterTitle()
        {
            string filterName = this.Snapshot.GetFilterName();
            // A null or empty snapshot name falls back to the localized default title.
            if (filterName == null || filterName.Equals(""))
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter);
            }
            return filterName;
        }

        /// <summary>
        /// Gets the filter items to be displayed by the categorized list. 
        /// This method is called when the view is first loaded.
        /// </summary>
        /// <returns>A CPList containing the items for this view based on the actual item model for this implementation.</returns>
        protected override CPList ResolveFilterSettings()
        {
            CPList categories = new CPList();
            var settingsKey = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Settings);
            categories.Add(
                RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter), settingsKey, RPEditorSettingsDisplayValueType.String,
                (obj) => this.ShowRuleByPicker((RPEditorSettingsBaseCell)obj),
                (obj) =>
                {
                    RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                    string ruleTypeString = FiltersUtility.Utility(this.ContextId).ConvertDateRuleTypeToString(this._dateGlobalFilter.RuleType);
                    info.DisplayString = ruleTypeString;
                })
            );
            // The From/To rows appear only for the custom range rule. Changing the rule reloads
            // the settings, which adds or removes them.
            if (this._dateGlobalFilter.RuleType == DashboardDateRuleType.InDateRange)
            {
                categories.Add(
                    RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From), settingsKey, RPEditorSettingsDisplayValueType.String,
                    (obj) => this.ShowDatePicker((RPEditorSettingsStringCell)obj, true),
                    (obj) =>
                    {
                        RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                        info.TriggerIcon = EMIcons.Icons().GetDateIcon(this.ContextId);
                        info.DisplayString = FiltersUtility.Utility(this.ContextId).GetLocalizedTextForStartDate(this._dateGlobalFilter.CustomDateRange);
                        FiltersUtility.Utility(this.ContextId).SetDateFilterCellAppearance(info);
                    })
                );
                categories.Add(
                     RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To), settingsKey, RPEditorSettingsDisplayValueType.String,
                     (obj) => this.ShowDatePicker((RPEditorSettingsStringCell)obj, false),
                     (obj) =>
                     {
                         RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                         info.TriggerIcon = EMIcons.Icons().GetDateIcon(this.ContextId);
                         info.DisplayString = FiltersUtility.Utility(this.ContextId).GetLocalizedTextForEndDate(this._dateGlobalFilter.CustomDateRange);
                         FiltersUtility.Utility(this.ContextId).SetDateFilterCellAppearance(info);
                     })
                    );
            }
            // The connected widgets section is always last.
            string header = this._connectedWidgets.GetHeaderText();
            categories.Add(RPEditorSettingsInfo.CreateContent(header, _connectedWidgets));
            return categories;
        }

        /**
        * @brief Called when the user taps the rule by setting cell. 
        *  
        * Encapsulates the work that shows the popup editor for configuring a rule on the filter.
        */
        private void ShowRuleByPicker(RPEditorSettingsBaseCell cell)
        {
            CPList popupItems = FiltersUtility.Utility(this.ContextId).GetRuleByPopupItemsForFilter(this._dateGlobalFilter, (o) =>
            {
                string type = (string)o;
                // Reloading rebuilds the list, so rows that depend on the rule appear or
                // disappear.
                this._dateGlobalFilter.RuleType = FiltersUtility.Utility(this.ContextId).ConvertStringToDateRuleType(type);
                this.ReloadFilterSettings();
                return true;
            }, false);

            CPPopupManager.ShowList(
                  cell.PopupRelativeView,
                  cell,
                  popupItems,
                  CPPopupPosition.CPPopupPositionBeside,
                  null,
                  null);
        }

            /**
        * @brief Shows a date picker for the custom date range.
        *
        * Allows setting the custom range start or end dates.
        */
        private void ShowDatePicker( RPEditorSettingsStringCell cell, bool from)
        {
            CPCompactMonthView monthView = new CPCompactMonthView(this.ContextId);
            monthView.SetClearText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Clear));
            monthView.SetTodayText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today));
            // The picker preselects the existing date only when the range and the chosen side are
            // both set.
            if (this._dateGlobalFilter.CustomDateRange != null)
            {
                if (from && !NativeDateUtility.DateIsNull(this._dateGlobalFilter.CustomDateRange.From))
                {
                    monthView.SelectDateTime(this._dateGlobalFilter.CustomDateRange.From.Value);
                }
                else if (!from && !NativeDateUtility.DateIsNull(this._dateGlobalFilter.CustomDateRange.To))
                {
                    monthView.SelectDateTime(this._dateGlobalFilter.CustomDateRange.To.Value);
                }
            }
            monthView.DateCleared = new ExecutionBlock(() =>
            {
                // Clearing a date does not close the popup and does not create a range when none
                // exists.
                if (this._dateGlobalFilter.CustomDateRange != null)
                {
                    if (from)
                    {
                        this._dateGlobalFilter.CustomDateRange.From = null;
                    }
                    else
                    {
                        this._dateGlobalFilter.CustomDateRange.To = null;
                    }
                }
            });
            monthView.DateSelected = new CPDateTimeBlock((CPDateTime date) =>
            {
                // The range is created lazily on the first selection.
                if (this._dateGlobalFilter.CustomDateRange == null)
                {
                    this._dateGlobalFilter.CustomDateRange = new DateRange();
                }
                if (from)
                {
                    this._dateGlobalFilter.CustomDateRange.From = CPDateTime.ToNullableDateTime(date);
                }
                else
                {
                    this._dateGlobalFilter.CustomDateRange.To = CPDateTime.ToNullableDateTime(date);
                }
                // Closing the popup runs its close action, which copies the range into the
                // snapshot and reloads the rows.
                CPPopupManager.Manager(this.ContextId).ClosePopup(this._popupId, true);
            });

            // The popup is a square of 365 units, scaled for the display density.
            this._popupId = CPPopupManager.ShowContentPopup( cell.Button, cell,  monthView, NativeUIUtility.Utility().Densify(365), NativeUIUtility.Utility().Densify(365), CPPopupPosition.CPPopupPositionBelow, null, new ExecutionBlock(()=> {
                    this.Snapshot.dateRange = this._dateGlobalFilter.CustomDateRange;
                    this.ReloadFilterSettings();
                })
            );
        }

        protected override bool RequiredPropertiesAreSet()
        {
            return true;
        }

        private void OpenHelp()
        {
            RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.DashboardFilters);
        }
    }
}
