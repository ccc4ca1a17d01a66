/*
 * Edits a date filter inside a popup. A header cell shows the current rule and range and opens a
 * rule picker, two month calendars set custom From and To dates, and an Apply button passes the
 * edited copy back to the caller. The constructor clones the given snapshot, reads the rule and
 * range from its filter (global or ordinary), builds the subviews and measures one calendar a
 * single time. ContentPopupSizeProvided then chooses a side-by-side or a tabbed layout from the
 * offered width, and SizeChanged places the views to match. Every edit path writes to the cloned
 * snapshot and its filter, then runs ValidateDateRange, which enables or disables Apply and lays
 * the view out again.
 */
using System;
using System.Linq;
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class DateFilterEditorView : CPViewBase, CPContentPopupViewDelegate
    {
        #region Instance Variables

        /// <summary>
        /// Plain panel filling everything below the header cell, so the calendar area has the item
        /// background colour in both layouts.
        /// </summary>
        private CPViewBase _backgroundView;

        /// <summary>
        /// Shown only in compact mode; its two empty pages just act as From/To tabs that switch
        /// which calendar is visible.
        /// </summary>
        private CPTabbedView _tabView;
        private CPCompactMonthView _fromDatePicker;
        private CPCompactMonthView _toDatePicker;

        private RPEditorSettingsStringCell _selectedDateCell;
        private RPEditorSettingsInfo _selectedCellInfo;
        private CPIconLabelButton _applyButton;

        private CPLabel _fromLabel;
        private CPLabel _toLabel;

        /// <summary>
        /// Invoked by ApplyChanges with the untouched original snapshot and the edited clone, in
        /// that order.
        /// </summary>
        private DoubleObjectBlock ApplyFiltersBlock;
        private DoubleObjectBlock LoadValuesBlock;

        /// <summary>
        /// Invoked with the filter when the user picks the select-values rule, so the caller can
        /// switch to a different editor.
        /// </summary>
        private ObjectBlock _displayModeChangedBlock;

        private DateTime? _fromDate = null;
        private DateTime? _toDate = null;

        /// <summary>
        /// Preferred size of the whole editor, set by ContentPopupSizeProvided and returned by
        /// GetCalculatedWidth/Height; both stay 0 until that call.
        /// </summary>
        private double _calcWidth;
        private double _calcHeight;
        /// <summary>
        /// Natural size of one calendar, measured once at the end of the constructor from the From
        /// picker and reused for both pickers.
        /// </summary>
        private double _calendarWidth;
        private double _calendarHeight;
        /// <summary>
        /// True when the popup is narrower than two calendars; switches SizeChanged to the tabbed
        /// layout.
        /// </summary>
        private bool _compact = false;
        /// <summary>
        /// 0 means the From tab is showing and 1 means the To tab; SizeChanged hides the other
        /// calendar.
        /// </summary>
        private int _tabPageIndex = 0;
        #endregion

        /// <summary>
        /// Passed to the rule-list builder when the rule picker opens; the constructor sets it to
        /// true.
        /// </summary>
        public bool IncludeAllTime { get; set; }
        private FilterInfoSnapshot Snapshot { get; set; }
        private FilterInfoSnapshot OriginalSnapshot { get; set; }
        /// <summary>
        /// Works on a clone so nothing reaches the caller's snapshot before Apply. Global snapshots
        /// take the rule and range directly from their DateGlobalFilter, while others derive them
        /// from the filter. The resulting From/To values preselect the calendars.
        /// </summary>
        public DateFilterEditorView(String contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock, ObjectBlock displayModeChanged) : base(contextId)
        {
            _displayModeChangedBlock = displayModeChanged;
            ApplyFiltersBlock = applyBlock;
            LoadValuesBlock = loadDataBlock;
            OriginalSnapshot = snapshot;
            Snapshot = snapshot.Clone();
            IncludeAllTime = true;

            Snapshot.CreateSelectedItems();

            // Asks the caller to load values only if the snapshot isn't loaded yet and a loader
            // was supplied, which is why LoadValues can invoke the block without a null check.
            if(Snapshot.isLoaded == false && LoadValuesBlock != null) {
                LoadValues();
            }

            String selectedType = null;
            DateRange range;
            if (Snapshot.isGlobalFilter == true) {
                DateGlobalFilter dateGlobalFilter = (DateGlobalFilter)((GlobalFilterSnapshot)Snapshot).filter;
                selectedType = FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(dateGlobalFilter.RuleType);
                Snapshot.dateRange = dateGlobalFilter.CustomDateRange;
            } else {
                Filter filter = Snapshot.GetFilter() as Filter;
                selectedType = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(filter);
                Snapshot.dateRange = FiltersUtility.GetDateRangeFromFilter(filter);
                FiltersUtility.Utility(ContextId).ConvertStringToDateRuleType(selectedType);
            }
            // The selection list is replaced by a single entry holding the current rule name.
            Snapshot.selectedFilterValues = new CPList();
            Snapshot.selectedFilterValues.Add(selectedType);
            // Seeds the calendar selections; when the filter has no range both dates stay null and
            // the calendars open unselected.
            range = FiltersUtility.GetDateRangeFromFilter(Snapshot.GetFilter());
            if (range != null)
            {
                _fromDate = range.From;
                _toDate = range.To;
            }



            _selectedCellInfo = new RPEditorSettingsInfo();
            _selectedCellInfo.ItemClickedAction = new ObjectBlock((obj) => {
                this.ShowDateRulePicker((RPEditorSettingsBaseCell)obj);
            });
            // Runs whenever the header cell is set up: the title is the rule name and the subtitle
            // is the range text, both read live from Snapshot.
            _selectedCellInfo.SetupCellAction = new ObjectBlock((obj) => {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                info.DisplayNameLocalizationKey = GetSelectedRuleTypeString();
                info.DisplaySubNameLocalizationKey = GetSelectedDateRange();
            });

            _selectedDateCell = new RPEditorSettingsStringCell(ContextId, "dateCell");
            _selectedDateCell.Data = _selectedCellInfo;
            this.AddSubview(_selectedDateCell);

            _backgroundView = new CPViewBase(ContextId);
            _backgroundView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            this.AddSubview(_backgroundView);


            _tabView = new CPTabbedView(ContextId);
            _tabView.HeaderHeight = CurrentTheme.LargeHitSize;
            _tabView.SetFont((float)CurrentTheme.FontSizeH4, CurrentTheme.RegularFont);
            _tabView.AddItem(new CPViewBase(ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From));
            _tabView.AddItem(new CPViewBase(ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To));
            // Keeps the current tab index and lays out again so SizeChanged can swap which
            // calendar is hidden.
            _tabView.AddTabNavigatedHandler(new IntBlock((tabIndex) => {
                _tabPageIndex = tabIndex;
                this.SizeChanged(CurrentWidth, CurrentHeight);
            }));

            this.AddSubview(_tabView);



            _fromDatePicker = new CPCompactMonthView(ContextId);
            _fromDatePicker.SetClearText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Clear));
            _fromDatePicker.SetTodayText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today));
            _fromDatePicker.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            // Clearing only empties the From end of an existing range and keeps the rule type;
            // with no range there is nothing to clear, but validation still runs.
            _fromDatePicker.DateCleared = new ExecutionBlock(() => {
                if (Snapshot.dateRange != null) {
                    Snapshot.dateRange.From = null;
                    // Data is reassigned to itself after the range changes; the cell's setup
                    // action reads the range through GetSelectedDateRange.
                    _selectedDateCell.Data = _selectedDateCell.Data;
                }
                ValidateDateRange();
            });
            // Choosing a date forces the rule to CustomDate. If no range exists yet, one is
            // created with both ends set to now, so the other end is never null right after the
            // first pick.
            _fromDatePicker.DateSelected = new CPDateTimeBlock((CPDateTime o) => {
                CPDateTime date = o;

                object filter = Snapshot.GetFilter();
                FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(filter, FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(DashboardDateRuleType.CustomDate));

                if (Snapshot.dateRange == null) {
                    Snapshot.dateRange = new DateRange();
                    Snapshot.dateRange.From = Snapshot.dateRange.To = NativeDateUtility.Now();
                }
                Snapshot.dateRange.From = date.RawDate;
                _fromDatePicker.SelectDate(date);
                _selectedDateCell.Data = _selectedDateCell.Data;

                // The animation block is empty and serves as a 0.15 second delay, after which the
                // To tab is shown so the user can pick the end date next.
                this.Animate(0.15, new ExecutionBlock(() => {

                }), new ExecutionBoolBlock((bool completed) => {
                    _tabView.NavigateToItem(1, true);
                }));
                ValidateDateRange();
            });
            if (NativeNullableUtility.IsNullDateTime(_fromDate) == false) {
                _fromDatePicker.SelectDateTime(NativeNullableUtility.UnwrapDateTime(_fromDate));
            }
            UIUtility.SetAccessibilityName(_fromDatePicker, "From");
            this.AddSubview(_fromDatePicker);

            _toDatePicker = new CPCompactMonthView(ContextId);
            _toDatePicker.SetClearText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Clear));
            _toDatePicker.SetTodayText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today));
            _toDatePicker.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            _toDatePicker.DateCleared = new ExecutionBlock(() => {
                if (Snapshot.dateRange != null) {
                    Snapshot.dateRange.To = null;
                    _selectedDateCell.Data = _selectedDateCell.Data;
                }
                ValidateDateRange();
            });
            // Same as the From handler but writes the To end and stays on the current tab.
            _toDatePicker.DateSelected = new CPDateTimeBlock((CPDateTime o) => {
                CPDateTime date = o;

                object filter = Snapshot.GetFilter();
                FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(filter, FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(DashboardDateRuleType.CustomDate));

                if (Snapshot.dateRange == null) {
                    Snapshot.dateRange = new DateRange();
                    Snapshot.dateRange.From = Snapshot.dateRange.To = NativeDateUtility.Now();
                }
                Snapshot.dateRange.To = date.RawDate;
                _toDatePicker.SelectDate(date);
                _selectedDateCell.Data = _selectedDateCell.Data;
                ValidateDateRange();
                
            });
            if (NativeNullableUtility.IsNullDateTime(_toDate) == false) {
                _toDatePicker.SelectDateTime(NativeNullableUtility.UnwrapDateTime(_toDate));
            }
            UIUtility.SetAccessibilityName(_toDatePicker, "To");
            this.AddSubview(_toDatePicker);

            _fromLabel = new CPLabel(ContextId);
            _fromLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From) + ":");
            _fromLabel.SetFont((float)CurrentTheme.FontSizeBody,  CurrentTheme.BoldFont);
  
            this.AddSubview(_fromLabel);
            _toLabel = new CPLabel(ContextId);
            _toLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To) + ":");
            _toLabel.SetFont((float)CurrentTheme.FontSizeBody,  CurrentTheme.BoldFont);
            this.AddSubview(_toLabel);

            _applyButton = CurrentTheme.CreateConfirmButton(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Apply), new PointExecutionBlock((x, y) => {
                ApplyChanges();
            }));
            UIUtility.SetAccessibilityName(_applyButton, "dateFilter_ApplyButton");
            this.AddSubview(_applyButton);

            // Apply starts enabled when at least one end of the initial range is known;
            // ValidateDateRange refines this after each edit.
            bool shouldEnableApplyButton = NativeNullableUtility.IsNullDateTime(_fromDate) == false || NativeNullableUtility.IsNullDateTime(_toDate) == false;
            SetApplyButtonEnabledState(shouldEnableApplyButton);
            // The calendar size is measured here, before any popup size is offered, because
            // ContentPopupSizeProvided needs it to choose a layout.
            _fromDatePicker.CalculateSizeToFit();

            _calendarWidth = _fromDatePicker.GetCalculatedWidth();
            _calendarHeight = _fromDatePicker.GetCalculatedHeight();
        }

        /// <summary>
        /// Only a CustomDate rule copies the edited range into the filter at this point;
        /// ShowDateRulePicker already writes the range for other rule types.
        /// </summary>
        private void ApplyChanges() {
            if (FiltersUtility.Utility(ContextId).GetDateRuleTypeFromFilter(Snapshot.GetFilter()) == DashboardDateRuleType.CustomDate && Snapshot.dateRange != null) {
                FiltersUtility.Utility(ContextId).SetDateRangeToFilter(Snapshot.GetFilter(), Snapshot.dateRange.From, Snapshot.dateRange.To);
            }
            if(ApplyFiltersBlock != null) {
                ApplyFiltersBlock.Invoke(OriginalSnapshot, Snapshot);
            }
           
        }

        /// <summary>
        /// Lays out the header row, the background, then either the tabbed or the side-by-side
        /// calendars, and finally the Apply button. Each layout reserves a button row at the
        /// bottom.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double rowHeight = CurrentTheme.MediumHitSize;
            double padding = CurrentTheme.Padding20;

            double buttonPadding = CurrentTheme.Padding10;
            double hitSize = CurrentTheme.SmallHitSize;
            double densifyBorder = NativeUIUtility.Utility().Densify(2);
            double tabPageHeight = CurrentTheme.LargeHitSize + densifyBorder;
            // With example values h = 500, SmallHitSize = 30 and Padding20 = 20, this gives 430,
            // and with 10 of button padding the button sits at 440 to 470.
            double idealButtonTop = h - hitSize - padding * 2;
            // When the popup is shorter than the preferred height, rows, tab header, font and
            // padding all shrink to the small sizes to free room for the calendars.
            if (h < _calcHeight) {
                rowHeight = hitSize;
                tabPageHeight = hitSize + densifyBorder;
                buttonPadding = CurrentTheme.Padding5;
                idealButtonTop = h - hitSize - CurrentTheme.Padding10;

                _tabView.HeaderHeight = CurrentTheme.SmallHitSize;
                _tabView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            }

            MeasureView(_selectedDateCell, 0, 0, w, rowHeight);


            double top = rowHeight + densifyBorder;
            MeasureView(_backgroundView, 0, top, w, h - top);

            if (_compact == true) {
                // compact or tabbed version
                double calendarWidth = w;

                // The x offset works out to 0, so the tab strip spans the full width.
                MeasureView(_tabView, (w / 2) - (calendarWidth) / 2, top, calendarWidth, tabPageHeight);


                top += tabPageHeight;
                _fromDatePicker.IsHidden = _tabPageIndex == 1;
                _toDatePicker.IsHidden = _tabPageIndex == 0;
                // The calendar is capped so that the button row plus Padding10 still fits below
                // it; a short popup gets a clipped calendar rather than an off-screen button.
                double calendarHeight = Math.Min(_calendarHeight, h - (top + hitSize + CurrentTheme.Padding10));
                MeasureView(_fromDatePicker, (w / 2) - (_calendarWidth) / 2, top, _calendarWidth, calendarHeight);
                MeasureView(_toDatePicker, (w / 2) - (_calendarWidth) / 2, top, _calendarWidth, calendarHeight);
            } else {
                // Side by side: with w = 700 and a calendar width of 300, the From picker occupies
                // 50–350 and the To picker 350–650.
                double calendarWidth = _calendarWidth;
                double labelTop = CurrentTheme.Padding30;


                _fromLabel.CalculateSizeToFit();
                _toLabel.CalculateSizeToFit();

                /*Calculate labels width,Height */

                double calcFromWidth = _fromLabel.GetCalculatedWidth();
                double calcFromHeight = _fromLabel.GetCalculatedHeight();
                double calcToWidth = _toLabel.GetCalculatedWidth();
                double calcToHeight = _toLabel.GetCalculatedHeight();

                // Each label is centred over its calendar: the From label's centre is w/2 −
                // width/2 (200 in the example above) and the To label's is w/2 + width/2 (500).
                MeasureView(_fromLabel, (w / 2) - (calendarWidth) / 2 - calcFromWidth / 2, top + labelTop - calcFromHeight / 2, calcFromWidth, calcFromHeight, CurrentTheme.RestOpacity);
                MeasureView(_toLabel, (w / 2) + (calendarWidth) / 2 - calcToWidth/2, top + labelTop - calcToHeight/2, calcToWidth, calcToHeight, CurrentTheme.RestOpacity);


                top += labelTop;
                double calendarHeight = Math.Min(_calendarHeight, h - (top + hitSize + CurrentTheme.Padding10));
                MeasureView(_fromDatePicker, (w / 2) - calendarWidth, top, calendarWidth, calendarHeight);
                MeasureView(_toDatePicker, w / 2, top, calendarWidth, calendarHeight);
            }

            _applyButton.CalculateSizeToFit();
            // The button is its text width plus Padding40 on each side.
            double btnWidth = _applyButton.GetCalculatedWidth() + CurrentTheme.Padding40 * 2;
            double btnLeft, btnTop = 0;
            if (_compact == true) {
                    btnLeft = (w / 2) - (btnWidth / 2);
            } else {

                // Right-aligns the button to the To calendar's right edge (650 in the example)
                // minus the button padding.
                btnLeft = ((w / 2) + _calendarWidth) - (btnWidth) - buttonPadding;
            }

            btnTop = idealButtonTop + buttonPadding;
            // Opacity is recomputed on every layout, which is why ValidateDateRange calls
            // SizeChanged after toggling the button.
            double opacity = _applyButton.IsDisabled() ? CurrentTheme.DisabledOpacity : 1;
            MeasureView(_applyButton, btnLeft, btnTop, btnWidth, hitSize, opacity);
        }

        /// <summary>
        /// For a CustomDate rule, Apply is disabled when either end is null or From is later than
        /// To when compared in seconds. Every other rule type, or a missing range, enables it. For
        /// example, From of the 10th and To of the 5th disables it.
        /// </summary>
        private void ValidateDateRange() {
            DashboardDateRuleType type = FiltersUtility.Utility(ContextId).GetDateRuleTypeFromFilter(Snapshot.GetFilter());
            if (Snapshot.dateRange != null && type == DashboardDateRuleType.CustomDate) {
                if (NativeDateUtility.DateIsNull(Snapshot.dateRange.From) || NativeDateUtility.DateIsNull(Snapshot.dateRange.To) 
                    || NativeDateUtility.ConvertDateToTimeInSeconds((DateTime)Snapshot.dateRange.From) > NativeDateUtility.ConvertDateToTimeInSeconds((DateTime)Snapshot.dateRange.To)) {
                    this.SetApplyButtonEnabledState(false);
                }
                else {
                    this.SetApplyButtonEnabledState(true);
                }
            } else {
                this.SetApplyButtonEnabledState(true);
            }
             this.SizeChanged(this.CurrentWidth, this.CurrentHeight);
        }
 #region CPContentPopupViewDelegate
        /// <summary>
        /// Chooses the layout from the offered width: anything under two calendar widths is
        /// compact. With a calendar width of 300, a width of 500 gives compact with _calcWidth 300,
        /// and 700 gives regular with _calcWidth 600.
        /// </summary>
        public void ContentPopupSizeProvided(double width, double height)
        {
            double padding20 = CurrentTheme.Padding20;
            double padding10 = CurrentTheme.Padding10;
            double densifyBorder = NativeUIUtility.Utility().Densify(2);


            if (width < (_calendarWidth * 2))
            {
                _compact = true;

                _calcWidth = _calendarWidth;
                // Preferred height is the calendar plus the tab header, Padding10, two small hit
                // rows (header cell and button), the border, and Padding20 above and below.
                _calcHeight = _calendarHeight + CurrentTheme.LargeHitSize + padding10 + CurrentTheme.SmallHitSize * 2 + densifyBorder + padding20 * 2;

                _tabView.IsHidden = false;

                _fromLabel.IsHidden = true;
                _toLabel.IsHidden = true;
            }
            else
            {
                //Regular
                _compact= false;
                _calcWidth = _calendarWidth * 2;
                // Same as the compact height, except the Padding30 band for the From/To labels
                // replaces the tab header and its padding.
                _calcHeight = _calendarHeight + CurrentTheme.Padding30 + CurrentTheme.SmallHitSize * 2 + densifyBorder + padding20 * 2;

                _tabView.IsHidden = true;
                _fromLabel.IsHidden = false;
                _toLabel.IsHidden = false;
            }
        }

        public override double GetCalculatedWidth()
        {
            return _calcWidth;
        }

        public override double GetCalculatedHeight()
        {
            return _calcHeight;
        }

        /// <summary>
        /// The null check matters because LoadValues can call this from the constructor before the
        /// Apply button has been created.
        /// </summary>
        public void SetApplyButtonEnabledState(bool enabled)
        {
            if(_applyButton != null)
            {
                if (enabled == true)
                {
                    _applyButton.Enable();
                }
                else
                {
                    _applyButton.Disable();
                }
            }

        }

        /// <summary>
        /// Disables Apply while the caller loads values, then hands this view and the cloned
        /// snapshot to the loader.
        /// </summary>
        private void LoadValues()
        {
            this.SetApplyButtonEnabledState(false);
            this.LoadValuesBlock(this, this.Snapshot);
        }

        /// <summary>
        /// A values-type filter, or one that is neither a DateTimeFilter nor an XmlaDateFilter,
        /// yields the enum's default value.
        /// </summary>
        private DashboardDateRuleType GetSelectedRuleType() {
            if(this.Snapshot.isGlobalFilter == true) {
                return ((DateGlobalFilter)((GlobalFilterSnapshot)this.Snapshot).filter).RuleType;
            } 
            Filter filter = (Filter)this.Snapshot.GetFilter();
            if (filter.FilterType == DashboardFilterEnumType.Values) {
                return default(DashboardDateRuleType);
            } else if(filter is DateTimeFilter) {
                return ((DateTimeFilter)filter).RuleType;
            } else if (filter is XmlaDateFilter) {
                return ((XmlaDateFilter)filter).RuleType;
            }
            return default(DashboardDateRuleType);
        }

        /// <summary>
        /// Values filters show the localized select-values label; an ordinary filter of any other
        /// class yields an empty string.
        /// </summary>
        private String GetSelectedRuleTypeString() {
            if (this.Snapshot.isGlobalFilter == true) {
                DateGlobalFilter filter = (DateGlobalFilter)((GlobalFilterSnapshot)this.Snapshot).filter;

                return FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(filter.RuleType);
            } else {
                Filter filter = (Filter)this.Snapshot.GetFilter();
                if (filter.FilterType == DashboardFilterEnumType.Values) {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues);
                } else if (filter is DateTimeFilter) {
                    return FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(((DateTimeFilter)filter).RuleType);
                } else if (filter is XmlaDateFilter) {
                    return FiltersUtility.Utility(ContextId).ConvertDateRuleTypeToString(((XmlaDateFilter)filter).RuleType);
                }
            }
            return "";
        }

        /// <summary>
        /// Values filters return null, so the cell has no subtitle. CustomDate formats the stored
        /// range, or shows the not-set text when neither end is set; other rules use their own
        /// localized description.
        /// </summary>
        private String GetSelectedDateRange() {
            DashboardDateRuleType type = DashboardDateRuleType.AllTime;
            String rangeString = "";

            if (this.Snapshot.isGlobalFilter == true) {
                DateGlobalFilter dateGlobalFilter = (DateGlobalFilter)((GlobalFilterSnapshot)this.Snapshot).filter;

                type = dateGlobalFilter.RuleType;
            } else {
                Filter filter = (Filter)this.Snapshot.GetFilter();

                if (filter.FilterType == DashboardFilterEnumType.Values) {
                    return null;
                } else if (filter is DateTimeFilter) {
                    DateTimeFilter dateTimeFilter = (DateTimeFilter)filter;
                    type = dateTimeFilter.RuleType;
                } else if (filter is XmlaDateFilter) {
                    XmlaDateFilter xmlaDateFilter = (XmlaDateFilter)filter;
                    type = xmlaDateFilter.RuleType;
                }
            }

            if (type == DashboardDateRuleType.CustomDate) {
                // Each flag is true when the range exists and that end is set, so the range text
                // is built only when at least one date is present.
                bool fromIsNull = this.Snapshot.dateRange != null && NativeDateUtility.DateIsNull(this.Snapshot.dateRange.From) == false;
                bool toIsNull = this.Snapshot.dateRange != null && NativeDateUtility.DateIsNull(this.Snapshot.dateRange.To) == false;
                if (fromIsNull || toIsNull) {
                    rangeString = FiltersUtility.Utility(ContextId).GetLocalizedTextForDateRuleType(type, this.Snapshot.dateRange.From, this.Snapshot.dateRange.To);   
                }
                else {
                    rangeString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NotSet);
                }
            } else {
                rangeString = FiltersUtility.Utility(ContextId).GetLocalizedTextForDateRuleType(type);
            }
            return rangeString;
        }

        /// <summary>
        /// Builds the rule list for the current filter and shows it as a popup on the header cell.
        /// The callback applies the chosen rule to the cloned filter, updates the calendars and
        /// range, refreshes the cell and revalidates.
        /// </summary>
        private void ShowDateRulePicker(RPEditorSettingsBaseCell cell) {
            object filter = Snapshot.GetFilter();
            CPList popupItems = FiltersUtility.Utility(ContextId).GetRuleByPopupItemsForFilter(filter, new CancellableObjectBlock((obj) => {
                bool isSelectValues;
                String rule = (String) obj;
                // Select-values is recognised by comparing against the localized label, since the
                // callback receives the display string.
                isSelectValues = rule.Equals(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectValues));
                if(isSelectValues) {
                    ((Filter)filter).FilterType = DashboardFilterEnumType.Values;
                } else {
                    FiltersUtility.Utility(this.ContextId).SetRuleTypeToFilter(filter, rule);

                    DashboardDateRuleType type = GetSelectedRuleType();
                    // A custom rule keeps the existing range and only reselects its non-null ends
                    // in the calendars.
                    if (type == DashboardDateRuleType.CustomDate) {
                        if (Snapshot.dateRange != null) {
                            if (NativeNullableUtility.IsNullDateTime(Snapshot.dateRange.From) == false) {
                                _fromDatePicker.SelectDateTime((DateTime)Snapshot.dateRange.From);
                            }
                            if (NativeNullableUtility.IsNullDateTime(Snapshot.dateRange.To) == false) {
                                _toDatePicker.SelectDateTime((DateTime)Snapshot.dateRange.To);
                            }
                        }
                    } else if (type != DashboardDateRuleType.AllTime) {
                        // Fixed rules such as relative periods get their concrete range computed
                        // from the rule type, pushed into both calendars, the snapshot and the
                        // filter.
                        DateRange dateRange = FiltersUtility.GetDateRangeFromRuleType(type);
                        _fromDatePicker.SelectDateTime((DateTime)dateRange.From);
                        _toDatePicker.SelectDateTime((DateTime)dateRange.To);
                        Snapshot.dateRange = dateRange;
                        FiltersUtility.Utility(this.ContextId).SetDateRangeToFilter(filter, dateRange.From, dateRange.To);
                    } else {
                        // All-time clears both calendars and stores a range whose ends are both
                        // null.
                        _fromDatePicker.Clear();
                        _toDatePicker.Clear();
                        DateRange dateRange = FiltersUtility.GetDateRangeFromRuleType(type);
                        dateRange.From = null;
                        dateRange.To = null;
                        Snapshot.dateRange = dateRange;
                        FiltersUtility.Utility(this.ContextId).SetDateRangeToFilter(filter, dateRange.From, dateRange.To);
                    }
                }

                cell.Data = cell.Data;
                this.ValidateDateRange();
                // The display-mode callback runs last, after the cell is refreshed and validation
                // is done.
                if (isSelectValues && _displayModeChangedBlock != null) {
                    _displayModeChangedBlock(filter);
                }
                return true;
            }), !Snapshot.isInEditMode, IncludeAllTime);

            cell.ShowCellPopup(popupItems);
        }

        /// <summary>
        /// Lets the popup host place this content in any position when its preferred position
        /// doesn't fit.
        /// </summary>
        public CPPopupPosition ResolvefallbackPopupPosition() {
            return CPPopupPosition.CPPopupPositionAny;
        }
        #endregion
    }
}
