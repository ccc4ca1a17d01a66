/*
 * Edits one dashboard filter through a stacked settings form: a read-only header showing the
 * field, an optional fiscal-year start month, a filter-type selector, and below them either a grid
 * of rule settings or a value-selection view. The filter-type choice drives everything below it.
 * Each change rewrites the shared `_filter` object and calls `ReloadFilterSettings`, which
 * rebuilds the grid rows and decides which lower view is shown. Date and time edits are written
 * both to the snapshot's `dateRange` and into the filter. `UpdateFilter` maps the shown
 * filter-type text back to a filter type and stores `_filter` on the snapshot. The virtual hooks
 * (`GetFilter`, `GetFilterField`, `GetFilterFieldType`, `BindSelectedValuesToFieldFilter`,
 * `GetWidgetForFieldFilterValues`) return neutral defaults here, and the rest of the controller
 * reads them.
 */
namespace Infragistics
{
    using Infragistics.Reveal.DataLayer;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using Infragistics.ReportPlus.DataLayer.ConnectionModel;
    using Infragistics.ReportPlus.Shared;
    using Infragistics.Shared;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
        
    public class FilterWithRuleSettingsEditorViewController : FilterSettingsEditorViewControllerBase
    {  
        #region Private members
        /// <summary>
        /// Non-interactive header row showing the filter's icon and friendly name; it is disabled
        /// but keeps full opacity.
        /// </summary>
        private CPGridViewItemIconCell _filterFieldCell;
        private RPEditorSettingsStringCell _fiscalYearCell;
        /// <summary>
        /// Its `RPEditorSettingsInfo.DisplayString` is read back in `UpdateFilter` to decide the
        /// final filter type, so the text shown is the source of truth for the selection.
        /// </summary>
        private RPEditorSettingsStringCell _filterTypeCell;

        /// <summary>
        /// Shared, mutable filter being edited; popups, grid rows and `UpdateFilter` all read and
        /// write it directly.
        /// </summary>
        private Filter _filter;
        private RPEditorSettingsInfo _filterTypeInfo;
        private RPEditorSettingsInfo _fiscalYearInfo;

        /// <summary>
        /// Holds the rule settings rows; it and `_filterValuesView` fill the same area below the
        /// filter-type cell, and `ReloadFilterSettings` shows at most one of them.
        /// </summary>
        private CPGridView _grid;
        private RPEditorSettingsDSH _dsh;

        private FilterValuesView _filterValuesView;
        /// <summary>
        /// Time-entry cells are built in `LoadSubviews` but only shown as grid content rows when a
        /// rule on a `Time` field takes date input.
        /// </summary>
        private RPEditorSettingsTimeEntryCell _fromTimeCell;
        private RPEditorSettingsTimeEntryCell _toTimeCell;

        /// <summary>
        /// Id of the open calendar popup, kept so that `DateSelected` can close it.
        /// </summary>
        private string _popupId;
        /// <summary>
        /// True only for a tabular widget whose field is `Date` or `DateTime`; it controls both the
        /// fiscal-year cell's visibility and its slot in the layout.
        /// </summary>
        private bool _showFiscalYear;
        private bool _isNewFilter;
        /// <summary>
        /// When set, the filter-type cell is disabled and the rule settings are shown at once, even
        /// for a new filter.
        /// </summary>
        private bool _onlyRulesAllowed;
        private bool _isSsasDimension;
        /// <summary>
        /// Called with this controller and a snapshot when the snapshot-based values view needs its
        /// data loaded.
        /// </summary>
        private DoubleObjectBlock _loadDataBlock;
        #endregion

        /// <summary>
        /// The update, remove and cancel blocks go to the base class; this class keeps only the
        /// load callback and the three mode flags.
        /// </summary>
        public FilterWithRuleSettingsEditorViewController(string contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock, DoubleObjectBlock updateBlock, ExecutionBlock removeBlock, ExecutionBlock cancelBlock, bool isNewFilter, bool onlyRulesAllowed, bool isSsasDimension) : 
                base(contextId, snapshot, updateBlock, removeBlock, cancelBlock)
        {
            _isNewFilter = isNewFilter;
            _loadDataBlock = loadDataBlock;
            _onlyRulesAllowed = onlyRulesAllowed;
            _isSsasDimension = isSsasDimension;
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();

            // Builds every subview up front. `ViewDidLoad` and `ReloadFilterSettings` only toggle
            // visibility and rebind data.
            _filterFieldCell = new CPGridViewItemIconCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "filterFieldCell");
            _filterFieldCell.SetIcon(GetFilterTypeIcon());
            _filterFieldCell.TextLabel.SetText(GetFilterLabel());
            _filterFieldCell.TextLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.MediumFont);
            _filterFieldCell.Data = "filterFieldCell";
            _filterFieldCell.IsFocusable = false;
            _filterFieldCell.Disable();
            _filterFieldCell.IgnoreDisabledOpacity = true;
            _filterFieldCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _filterFieldCell.SetCornerRadius(0);
            View.AddSubview(_filterFieldCell);

            DashboardDataType fieldType = GetFilterFieldType();
            // With the default `GetFilterFieldType` returning `String`, this is false unless an
            // override reports a date type.
            _showFiscalYear = Snapshot.widget != null && Snapshot.widget.DataSpec.IsTabular && (fieldType == DashboardDataType.Date || fieldType == DashboardDataType.DateTime);

            int currentStartMonth = FiltersUtility.Utility(ContextId).GetDateFiscalYearStartMonth(Snapshot);                        
            _fiscalYearInfo = new RPEditorSettingsInfo();
            _fiscalYearInfo.DisplayNameLocalizationKey = EMLocalizationKeys.FiscalYearInitialMonth;
            _fiscalYearInfo.DisplayString = NativeEMLocalizeUtil.Localize(RPEditorFieldEditor.GetFiscalYearStartMonthKey(currentStartMonth));
            // The delegate reads the `_filter` field when the cell is clicked, not now, so it sees
            // the value assigned a few lines below.
            _fiscalYearInfo.ItemClickedAction = delegate (object obj)
            {
                FiscalYearCellClicked(_fiscalYearInfo, _filter);
            };

            _fiscalYearCell = new RPEditorSettingsStringCell(ContextId, "fiscalYearCell");
            _fiscalYearCell.Data = _fiscalYearInfo;
            _fiscalYearCell.IsHidden = !_showFiscalYear;

            View.AddSubview(_fiscalYearCell);

            // Obtained only after the fiscal-year cell exists, but before the filter-type label is
            // chosen, because that choice reads `_filter.FilterType`.
            _filter = GetFilter();

            string value;            
            // A new filter that allows other types starts with the "select a rule" prompt instead
            // of a type name. `FilterTypeCellClicked` uses that prompt text to avoid ticking
            // "None" for such a filter. Any type not named here, such as `MemberList`, is shown as
            // "select values".
            if (_isNewFilter && !_onlyRulesAllowed)
            {
                value = EMLocalizationKeys.SelectARule;
            }
            else if (_filter.FilterType == DashboardFilterEnumType.Rule)
            {
                value = EMLocalizationKeys.FilterByRule;
            }
            else if (_filter.FilterType == DashboardFilterEnumType.Empty)
            {
                value = EMLocalizationKeys.FilterEmptyValues;
            }
            else if (_filter.FilterType == DashboardFilterEnumType.None)
            {
                value = EMLocalizationKeys.None;
            }
            else
            {
                value = EMLocalizationKeys.SelectValues;
            }

            _filterTypeInfo = new RPEditorSettingsInfo();
            _filterTypeInfo.DisplayNameLocalizationKey = EMLocalizationKeys.FilterType;
            _filterTypeInfo.DisplayString = NativeEMLocalizeUtil.Localize(value);
            _filterTypeInfo.IsDisabled = _onlyRulesAllowed;
            _filterTypeInfo.ItemClickedAction = delegate(object obj)
            {
                FilterTypeCellClicked(_filterTypeInfo, _filter);
            };

            _filterTypeCell = new RPEditorSettingsStringCell(ContextId, "filterTypeCell");
            _filterTypeCell.Data = _filterTypeInfo;            
            View.AddSubview(_filterTypeCell);

            _grid = new CPGridView(ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = 0;
            _grid.RowSpacing = NativeUIUtility.Utility().Densify(1);            
            View.AddSubview(_grid);

            // Chooses where the value list comes from. In field-bound mode, results arrive through
            // `DataReady`. Otherwise loading is handed to `_loadDataBlock` together with this
            // controller.
            if (BindSelectedValuesToFieldFilter)
            {
                _filterValuesView = FilterValuesView.CreateFromField(ContextId, GetFilterField(), GetWidgetForFieldFilterValues(), Snapshot.dashboard, delegate (object currentSnapshot)
                {
                    DataReady((FilterInfoSnapshot)currentSnapshot);
                });
            }
            else
            {
                _filterValuesView = FilterValuesView.CreateFromSnapshot(ContextId, Snapshot, delegate (Object vc, Object snp) {
                    _loadDataBlock(this, snp);
                });
            }
            
            // Hidden until a member-list type is chosen; `ReloadFilterSettings` is the only place
            // that reveals it.
            _filterValuesView.IsHidden = true;
            View.AddSubview(_filterValuesView);

            // Default time range: today's date built twice with different final arguments. It is
            // replaced by the snapshot's `dateRange` ends when present, or else by the
            // `TimeFilter`'s `CustomTimeRange` ends. Each end is taken separately, so a range with
            // only `From` keeps the default end.
            DateTime theTime = DateUtility.Now();
            DateTime defaultStartTime = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(theTime), DateUtility.GetDayForDate(theTime), DateUtility.GetYearForDate(theTime), 9);
            DateTime defaultEndTime = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(theTime), DateUtility.GetDayForDate(theTime), DateUtility.GetYearForDate(theTime), 17);

            if (Snapshot.dateRange != null)
            {
                if (Snapshot.dateRange.From.HasValue)
                {
                    defaultStartTime = Snapshot.dateRange.From.Value;
                }
                if (Snapshot.dateRange.To.HasValue)
                {
                    defaultEndTime = Snapshot.dateRange.To.Value;
                }
            }
            else if (Snapshot.GetFilter() is TimeFilter)
            {
                TimeFilter tFilter = (TimeFilter)Snapshot.GetFilter();
                if (tFilter.CustomTimeRange != null)
                {
                    if (tFilter.CustomTimeRange.From.HasValue)
                    {
                        defaultStartTime = tFilter.CustomTimeRange.From.Value;
                    }
                    if (tFilter.CustomTimeRange.To.HasValue)
                    {
                        defaultEndTime = tFilter.CustomTimeRange.To.Value;
                    }
                }
            }

            // Each edit creates `Snapshot.dateRange` lazily and sets one end. A missing other end
            // therefore stays null rather than taking the default shown in the other cell.
            _fromTimeCell = new RPEditorSettingsTimeEntryCell(ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From), defaultStartTime, delegate(Object obj)
            {
                if (Snapshot.dateRange == null)
                {
                    Snapshot.dateRange = new DateRange();
                }
                // Like the To cell, the From cell stores a local copy from GetLocalDateRange on
                // the TimeFilter.
                Snapshot.dateRange.From = (DateTime)obj;
                if (Snapshot.GetFilter() is TimeFilter)
                {
                    ((TimeFilter)Snapshot.GetFilter()).CustomTimeRange = NativeDataLayerUtility.GetLocalDateRange(Snapshot.dateRange);
                }
            });
            // Mirror of the From cell for the end of the range; both cells rebuild
            // `CustomTimeRange` from the whole `dateRange`, so the filter always gets both current
            // ends.
            _toTimeCell = new RPEditorSettingsTimeEntryCell(ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To), defaultEndTime, delegate(Object obj)
            {
                if (Snapshot.dateRange == null)
                {
                    Snapshot.dateRange = new DateRange();
                }
                Snapshot.dateRange.To = (DateTime)obj;
                if (Snapshot.GetFilter() is TimeFilter)
                {
                    ((TimeFilter)Snapshot.GetFilter()).CustomTimeRange = NativeDataLayerUtility.GetLocalDateRange(Snapshot.dateRange);
                }
            });

            // Runs after all subviews exist, so the base class's buttons are added last.
            LoadBottomButtons();
        }

        /// <summary>
        /// Must run after `LoadSubviews`, because it binds `_grid` and may call
        /// `ReloadFilterSettings`, which needs `_dsh` to exist.
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
                                    
            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.AlwaysDisplaySectionHeaders = true;
            // Section headers are built by `CreateSectionCell`, which may return null to suppress
            // a header.
            _dsh.SectionHeaderCellGenerator = delegate (CPGridView grid, CPCellPath path)
            {
                return CreateSectionCell(grid, path);
            };
            _grid.SetDataSource(_dsh);

            // Existing filters, and rules-only mode, show their settings immediately. A new filter
            // with a type choice keeps the grid hidden and the update button disabled until the
            // user picks a type, which re-enables the button through `FilterTypeSelectionChanged`.
            if (!_isNewFilter || _onlyRulesAllowed)
            {
                FilterTypeSelectionChanged(_filter.FilterType);
            }
            else
            {
                _grid.IsHidden = true;
                SetUpdateButtonEnabledState(false);
            }

            UIUtility.SetAccessibilityName(View, "FilterWithRuleSettingsEditorView");
        }                                
                
        /// <summary>
        /// Completion path for a data load: removes the progress overlay, replaces the snapshot,
        /// then lets the values view and grid refresh against the new snapshot.
        /// </summary>
        public virtual void DataReady(FilterInfoSnapshot updatedSnapshot)
        {
            ProgressHelper.HideProgress(View, true);
            this.Snapshot = updatedSnapshot;
            _filterValuesView.DataReady();            
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Only hides progress and passes the error to the values view; the current snapshot is
        /// left as it was.
        /// </summary>
        public virtual void DataLoadingFailed(ReportPlusError error)
        {
            ProgressHelper.HideProgress(View, true);
            _filterValuesView.DataLoadingFailed(error);
        }

        public virtual void DataLoadingStarted()
        {
            ProgressHelper.ShowProgress(View);
        }

        /// <summary>
        /// Stacks rows from `Top` down, each `LargeHitSize` high. For example, with `Top` 0, a hit
        /// size of 44 and a padding of 10 and fiscal year shown: header at 0, fiscal year at 44,
        /// filter type at 98, and the grid or values view from 142 to `Bottom`.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            double itemCellHeight = CurrentTheme.LargeHitSize;
            double spacer = CurrentTheme.Padding10;
            double currentOffset = Top;
            double padding2x = NativeUIUtility.Utility().Dedensify(2);
            View.MeasureView(_filterFieldCell, 0, currentOffset, w, itemCellHeight);
            currentOffset += itemCellHeight;

            if (_showFiscalYear)
            {
                View.MeasureView(_fiscalYearCell, 0, currentOffset, w, itemCellHeight);
                // The spacer is added only after the fiscal-year row, so hiding it also removes
                // the gap.
                currentOffset += spacer + itemCellHeight;
            }

            View.MeasureView(_filterTypeCell, 0, currentOffset, w, itemCellHeight);
            currentOffset += itemCellHeight;

            // Both lower views get the same remaining area; only the visible one is measured.
            if (!_grid.IsHidden)
            {
                _dsh.SetContainerWidth(w);
                View.MeasureView(_grid, 0, currentOffset, w, (Bottom - currentOffset));
            }

            if (!_filterValuesView.IsHidden)
            {
                View.MeasureView(_filterValuesView, 0, currentOffset, w, (Bottom - currentOffset));
            }
        }

        /// <summary>
        /// Default hook values: no filter, no field, `String` type, no field binding and no widget.
        /// Code above dereferences `_filter` in most paths, so the editor relies on `GetFilter`
        /// returning a real filter.
        /// </summary>
        protected virtual Filter GetFilter()
        {
            return null;
        }

        protected virtual Field GetFilterField()
        {
            return null;
        }

        protected virtual string GetFilterLabel()
        {
            return Snapshot.GetFilterFriendlyName();
        }

        protected virtual DashboardDataType GetFilterFieldType()
        {
            return DashboardDataType.String;
        }

        protected virtual bool BindSelectedValuesToFieldFilter
        {
            get { return false; }
        }

        protected virtual Widget GetWidgetForFieldFilterValues()
        {
            return null;
        }
        #region Private
        /// <summary>
        /// Builds the grid rows for the current rule. A rule picker row comes first. A spacer and a
        /// value row follow when the rule takes non-date input. Date input adds From/To rows:
        /// embedded time-entry cells for a `Time` field, or date-picker rows otherwise. Every
        /// filter type other than `Rule` yields an empty list, which makes `ReloadFilterSettings`
        /// hide the grid.
        /// </summary>
        private CPList ResolveFilterSettings()
        {
            string selectARuleString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectARule);
            string ruleType = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(_filter);
            bool isRule = _filter != null && _filter.FilterType == DashboardFilterEnumType.Rule;
            bool hasNonDateInput = isRule && FiltersUtility.Utility(ContextId).DoesFilterRuleHaveNonDateInput(_filter, ruleType);
            bool hasDateInput = isRule && FiltersUtility.Utility(ContextId).DoesFilterRuleHaveDateInput(_filter, ruleType);
            bool isCellDateTime = GetFilterFieldType() == DashboardDataType.Time;

            CPList props = new CPList();
            if (isRule)
            {
                // In each property, the first delegate runs when the row is clicked and the second
                // fills the row's info for display.
                props.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Rule), selectARuleString, RPEditorSettingsDisplayValueType.String, delegate (Object obj)
                {
                    ShowRulePicker((RPEditorSettingsStringCell)obj);
                }, delegate (Object obj)
                {
                    SetupRule((RPEditorSettingsInfo)obj);
                }));
            }
            if (hasNonDateInput)
            {
                bool isFilterNumeric = FiltersUtility.Utility(ContextId).IsNumericFilter(_filter);                
                props.Add(RPEditorSettingsInfo.CreateProperty("Spacer", selectARuleString, RPEditorSettingsDisplayValueType.Spacer, null, null));

                // Numeric filters get a numeric editor; anything else gets a combo box.
                // `SetupRuleValue` and `HandleRuleValueSelector` use the same numeric test.
                props.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RuleValue), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectARule), (RPEditorSettingsDisplayValueType)(isFilterNumeric ? RPEditorSettingsDisplayValueType.Numeric : RPEditorSettingsDisplayValueType.ComboBox), delegate (Object obj)
                {
                    HandleRuleValueSelector((RPEditorSettingsInfo)obj);
                }, delegate (Object obj)
                {
                    SetupRuleValue((RPEditorSettingsInfo)obj);
                }));
            }
            if (hasDateInput)
            {
                if (isCellDateTime)
                {
                    // Time fields reuse the cells built in `LoadSubviews`, so their edits go
                    // straight to `Snapshot.dateRange` and not through `ShowDatePicker`.
                    props.Add(RPEditorSettingsInfo.CreateContent(selectARuleString, _fromTimeCell));
                    props.Add(RPEditorSettingsInfo.CreateContent(selectARuleString, _toTimeCell));
                }
                else //date
                {
                    props.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectARule), RPEditorSettingsDisplayValueType.String, delegate (Object obj)
                    {
                        ShowDatePicker((RPEditorSettingsStringCell)obj, true);
                    }, delegate (Object obj)
                    {
                        SetupFromDate((RPEditorSettingsInfo)obj);
                    }));

                    props.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To), selectARuleString, RPEditorSettingsDisplayValueType.String, delegate (Object obj)
                    {
                        ShowDatePicker((RPEditorSettingsStringCell)obj, false);
                    }, delegate (Object obj)
                    {
                        SetupToDate((RPEditorSettingsInfo)obj);
                    }));
                }
            }

            return props;
        }


        protected override string GetUpdateButtonText()
        {
            return _isNewFilter ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateFilter) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateFilter);
        }

        
        /// <summary>
        /// Chooses the header per section key. The key matching the localized "select values" text
        /// gets a search cell, but only once the snapshot has loaded; before that, null is returned
        /// and no header is drawn. Every other key gets a plain header labelled with the key. Both
        /// kinds are reused by identifier.
        /// </summary>
        public CPGridViewCellBase CreateSectionCell(CPGridView grid, CPCellPath path)
        {
            string type = _dsh.ResolveSectionKey(path.SectionIndex);
            CPGridViewCellBase cell = null;

            if (type.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues)))
            {
                if (Snapshot != null && Snapshot.isLoaded)
                {
                    SearchFiltersGridCell c = (SearchFiltersGridCell)grid.DequeueReusableCellWithIdentifier("selectValuesSectionCell");
                    if (c == null)
                    {
                        // Typing in the search cell only notifies the values view; filtering
                        // happens there.
                        c = new SearchFiltersGridCell(this.ContextId, "selectValuesSectionCell", delegate ()
                        {
                            _filterValuesView.FilterUpdated();
                        }, null, null);
                    }

                    cell = c;

                    c.SetTitleText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SearchValues));
                    c.Data = Snapshot;
                }
                else
                {
                    return null;
                }
            }
            else
            {
                CPGridViewItemSectionHeaderCell c = (CPGridViewItemSectionHeaderCell)grid.DequeueReusableCellWithIdentifier("sectionCell");
                if (c == null)
                {
                    c = new CPGridViewItemSectionHeaderCell(ContextId, CPTheme.ItemGuideStyleMedium, "sectionCell");
                }

                cell = c;
                c.TextLabel.SetText(type);
            }
            return cell;
        }

        /// <summary>
        /// Offers None, Select values and Filter by rule, plus Empty values only when there is no
        /// widget or the widget is tabular. Each choice sets the shown text and `filter.FilterType`
        /// together, then reassigns the cell data to refresh it and rebuilds the settings.
        /// </summary>
        private void FilterTypeCellClicked(RPEditorSettingsInfo info, Filter filter)
        {
            CPList items = new CPList();
            // "None" is ticked only if the cell is not showing the "select a rule" prompt, so a
            // new filter whose type is already `None` does not look chosen.
            items.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None), !_filterTypeInfo.DisplayString.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectARule)) && filter.FilterType == DashboardFilterEnumType.None, null, delegate (Object o)
            {
                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
                filter.FilterType = DashboardFilterEnumType.None;
                _filterTypeCell.Data = info;

                FilterTypeSelectionChanged(filter.FilterType);

                return true;
            }));
            items.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues), filter.FilterType == DashboardFilterEnumType.MemberList, null, delegate (Object o)
            {
                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues);
                filter.FilterType = DashboardFilterEnumType.MemberList;
                _filterTypeCell.Data = info;

                FilterTypeSelectionChanged(filter.FilterType);

                return true;
            }));
            items.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterByRule), filter.FilterType == DashboardFilterEnumType.Rule, null, delegate (Object o)
            {
                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterByRule);
                filter.FilterType = DashboardFilterEnumType.Rule;
                _filterTypeCell.Data = info;

                FilterTypeSelectionChanged(filter.FilterType);

                return true;
            }));
            if (Snapshot.widget == null || Snapshot.widget.DataSpec.IsTabular)
            {
                items.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterEmptyValues), filter.FilterType == DashboardFilterEnumType.Empty, null, delegate (Object o)
                {
                    info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterEmptyValues);
                    filter.FilterType = DashboardFilterEnumType.Empty;
                    _filterTypeCell.Data = info;

                    FilterTypeSelectionChanged(filter.FilterType);

                    return true;
                }));
            }

            CPPopupManager.ShowList(_filterTypeCell.Button, _filterTypeCell, items, CPPopupPosition.BottomLeft);
        }

        /// <summary>
        /// Lists months 1 through 12, marking the snapshot's current start month; picking one goes
        /// through `UpdateFiscalYear` with the item's key.
        /// </summary>
        private void FiscalYearCellClicked(RPEditorSettingsInfo info, Filter filter)
        {
            CPList passItems = new CPList();
            CancellableObjectBlock adjustValue = delegate (Object o)
            {
                UpdateFiscalYear((string)o);
                return true;
            };

            for (int i = 1; i <= 12; i++)
            {
                passItems.Add(RPEditorFieldEditor.CreateFiscalYearListItem(ContextId, i, adjustValue, FiltersUtility.Utility(ContextId).GetDateFiscalYearStartMonth(Snapshot), _fiscalYearCell.CurrentHeight));
            }

            CPPopupManager.ShowList(_fiscalYearCell.Button, _fiscalYearCell, passItems, CPPopupPosition.BottomLeft);
        }

        /// <summary>
        /// Converts the picked key to a month number, stores it on the snapshot, then rebuilds the
        /// label from that number, so the label matches what was stored.
        /// </summary>
        private void UpdateFiscalYear(string type)
        {
            int fiscalYearMonth = RPEditorFieldEditor.GetFiscalYearStartMonthForKey(type);
            FiltersUtility.Utility(ContextId).SetDateFiscalYearStartMonth(Snapshot, fiscalYearMonth);

            _fiscalYearInfo.DisplayString = NativeEMLocalizeUtil.Localize(RPEditorFieldEditor.GetFiscalYearStartMonthKey(fiscalYearMonth));
            _fiscalYearCell.Data = _fiscalYearInfo;
        }

        /// <summary>
        /// The type argument is not used; the new type is read from `_filter` inside
        /// `ReloadFilterSettings`.
        /// </summary>
        private void FilterTypeSelectionChanged(DashboardFilterEnumType type)
        {            
            SetUpdateButtonEnabledState(true);
            ReloadFilterSettings();
        }

        /// <summary>
        /// Three outcomes. Member list shows the values view. A non-empty row list shows the grid.
        /// Otherwise both are hidden. The first two re-run layout so the newly shown view gets its
        /// frame. The last skips layout because nothing below the filter-type cell is visible.
        /// </summary>
        private void ReloadFilterSettings()
        {
            bool isMemberType = _filter != null && _filter.FilterType == DashboardFilterEnumType.MemberList;
            _dsh.Data = ResolveFilterSettings();

            if (isMemberType)
            {                
                _filterValuesView.IsHidden = false;
                _grid.IsHidden = true;                
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
            else if (_dsh.Data.Count > 0)
            {
                _filterValuesView.IsHidden = true;
                _grid.IsHidden = false;
                _grid.UpdateData(true);                
                LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
            else
            {
                _filterValuesView.IsHidden = true;
                _grid.IsHidden = true;
            }
        }

        private void SetupRule(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.Rule;
            info.DisplayString = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(_filter);
        }

        /// <summary>
        /// Picking a rule type stores it on the filter and reloads. The rows then change to match
        /// the rule, for example adding date rows for a date-range rule. SSAS dimension filters get
        /// their own list of rule choices.
        /// </summary>
        private void ShowRulePicker(RPEditorSettingsStringCell cell)
        {
            CancellableObjectBlock clickedAction = delegate (Object obj)
            {                
                string type = (string)obj;
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)cell.Data;
                FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(_filter, type);
                info.DisplayString = type;              
                ReloadFilterSettings();
                return true;
            };

            CPList items = _isSsasDimension ? FiltersUtility.Utility(ContextId).GetRuleByPopupItemsForSsasDimensionFilter(_filter, clickedAction)
                                            : FiltersUtility.Utility(ContextId).GetRuleByPopupItemsForFilter(_filter, clickedAction);

            CPPopupManager.ShowList(cell.Button, cell, items, CPPopupPosition.BottomLeft);
        }

        /// <summary>
        /// The value row's label key is the rule type's string, so the row is titled after the
        /// current rule.
        /// </summary>
        private void SetupRuleValue(RPEditorSettingsInfo info)
        {
            string type = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(_filter);
            info.DisplayNameLocalizationKey = type;
            if (FiltersUtility.Utility(ContextId).IsNumericFilter(_filter))
            {
                info.DisplayNumeric = FiltersUtility.Utility(ContextId).GetNumericFilterRuleValue(_filter);
            }
            else
            {
                info.DisplayString = FiltersUtility.Utility(ContextId).GetFilterRuleValue(_filter);
            }
            info.DisplayIcon = null;            
        }

        /// <summary>
        /// Writes the row's edited value back to the filter, using the same numeric-or-string split
        /// as `SetupRuleValue`.
        /// </summary>
        private void HandleRuleValueSelector(RPEditorSettingsInfo info)
        {
            if (FiltersUtility.Utility(ContextId).IsNumericFilter(_filter))
            {
                FiltersUtility.Utility(ContextId).SetNumericFilterRuleValue(_filter, info.DisplayNumeric);
            }
            else
            {
                FiltersUtility.Utility(ContextId).SetFilterRuleValue(_filter, info.DisplayString);
            }
        }

        private void SetupFromDate(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.From;
            info.DisplayString = FiltersUtility.Utility(ContextId).GetLocalizedTextForStartDateFromFilter(_filter);
            info.TriggerIcon = EMIcons.Icons().GetDateIcon(ContextId);
            FiltersUtility.Utility(ContextId).SetDateFilterCellAppearance(info);
        }

        private void SetupToDate(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.To;
            info.DisplayString = FiltersUtility.Utility(ContextId).GetLocalizedTextForEndDateFromFilter(_filter);
            info.TriggerIcon = EMIcons.Icons().GetDateIcon(ContextId);
            FiltersUtility.Utility(ContextId).SetDateFilterCellAppearance(info);
        }

        /// <summary>
        /// The range starts as the filter's current range and is captured by all three closures.
        /// Selecting a date may create it. The popup's close callback then writes it to both the
        /// snapshot and the filter and reloads the rows. Clearing only nulls one end of an existing
        /// range, and that takes effect when the popup closes.
        /// </summary>
        private void ShowDatePicker(RPEditorSettingsStringCell cell, bool from)
        {                        
            CPCompactMonthView calendar = new CPCompactMonthView(ContextId);
            calendar.SetClearText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Clear));
            calendar.SetTodayText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today));

            DateRange range = FiltersUtility.GetDateRangeFromFilter(_filter);
            if (range != null)
            {
                // Preselects the calendar on the end being edited, only if that end has a date.
                if (from && !range.From.DateIsNull())
                {
                    calendar.SelectDateTime(range.From.Value);
                }
                else if (!from && !range.To.DateIsNull())
                {
                    calendar.SelectDateTime(range.To.Value);
                }
            }
            calendar.DateCleared = delegate ()
            {
                if (range != null)
                {
                    if (from)
                    {
                        range.From = null;
                    }
                    else
                    {
                        range.To = null;
                    }
                }
            };

            calendar.DateSelected = delegate (CPDateTime date)
            {
                // Assigning a new range here replaces the captured local, so the close callback
                // below sees it.
                if (range == null)
                {
                    range = new DateRange();
                }
                if (from)
                {
                    range.From = CPDateTime.ToNullableDateTime(date);
                }
                else
                {
                    range.To = CPDateTime.ToNullableDateTime(date);
                }
                CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
            };

            _popupId = CPPopupManager.ShowContentPopup(cell.Button, cell, calendar, -1, -1, CPPopupPosition.TopRight, null, delegate ()
            {
                Snapshot.dateRange = range;
                FiltersUtility.Utility(ContextId).SetDateRangeToFilter(_filter, range?.From, range?.To);
                ReloadFilterSettings();
            });
        }

        /// <summary>
        /// Maps the filter-type label back to a type. Rule, Empty and None are set directly. Any
        /// other text, including "select values", goes through `UpdateSelectedValues`, which sets
        /// `MemberList`. The filter is then stored on the snapshot.
        /// </summary>
        protected override void UpdateFilter()
        {
            base.UpdateFilter();
            
            string selectedValue = ((RPEditorSettingsInfo)_filterTypeCell.Data).DisplayString;
            if (selectedValue.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterByRule)))
            {
                _filter.FilterType = DashboardFilterEnumType.Rule;               
            }
            else if (selectedValue.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterEmptyValues)))
            {
                _filter.FilterType = DashboardFilterEnumType.Empty;
            }
            else if (selectedValue.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None)))
            {
                _filter.FilterType = DashboardFilterEnumType.None;
            }
            else
            {                              
                UpdateSelectedValues();
            }
            Snapshot.SetFilter(_filter);
        }

        /// <summary>
        /// `ApplyFilter`'s callback replaces the snapshot. The loop then copies
        /// `selectedFilterValues` from whatever snapshot is current at that point, into a fresh
        /// list, so earlier selections on the filter are discarded.
        /// </summary>
        protected virtual void UpdateSelectedValues()
        {
            _filterValuesView.ApplyFilter(delegate (Object orig, Object mod)
            {
                Snapshot = (FilterInfoSnapshot)mod;   
            });

            _filter.FilterType = DashboardFilterEnumType.MemberList;
            _filter.SelectedValues = new List<FilterValue>();
            for (int i = 0; i < Snapshot.selectedFilterValues.Count; i++)
            {
                FilterValue val = (FilterValue)Snapshot.selectedFilterValues[i];
                _filter.SelectedValues.Add(val);
            }
            Snapshot.SetFilter(_filter);
        }
        #endregion
    }       
}
