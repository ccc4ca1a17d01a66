/*
 * Edits a time filter taken from a filter snapshot, letting the user pick either all time or a
 * custom from/to time range and then apply the change. The constructor clones the snapshot, builds
 * a grid fed by a settings data source, two time-entry cells and an apply button, and fills the
 * grid through ResolveFilterSettings. Choosing a radio option switches the filter's rule type and
 * rebuilds the grid through UpdateView. Editing a time writes it back as UTC. Any such change
 * enables the apply button, which stores the edited filter in the clone and passes both the
 * original and the clone to the apply callback.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Modern.Query;
using Infragistics.ReportPlus.Models.Formats;
using Infragistics;
using TorraRix;
using Infragistics.ReportPlus.Shared;
using Infragistics.ReportPlus.Shared.ViewController;

namespace Infragistics
{
    public class TimeFilterEditorView : CPViewBase
    {
        private RPEditorSettingsTimeEntryCell _fromTimeCell;
        private RPEditorSettingsTimeEntryCell _toTimeCell;
        private CPGridView _grid;
        private RPEditorSettingsDSH _dsh;
        private CPIconLabelButton _applyButton;
        private TimeFilter _filter;
        private DoubleObjectBlock ApplyFiltersBlock;
        private double _calcWidth, _calcHeight;
        /// <summary>
        /// Set only at the end of the constructor. ResolveFilterSettings returns null until then,
        /// because it adds and toggles the time cells.
        /// </summary>
        private bool _inisialized;
        /// <summary>
        /// Working copy edited by this view. OriginalSnapshot stays as passed in and is handed back
        /// alongside it on apply.
        /// </summary>
        private FilterInfoSnapshot Snapshot { get; set; }
        private FilterInfoSnapshot OriginalSnapshot { get; set; }

        public TimeFilterEditorView(string contextid, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock)
            : base(contextid)
        {
            // Save blocks
            this.ApplyFiltersBlock = applyBlock;
            this.OriginalSnapshot = snapshot;
            this.Snapshot = snapshot.Clone();
            // The filter is taken from the clone, so range edits made below leave the original
            // snapshot's filter object untouched.
            this._filter = (TimeFilter)this.Snapshot.GetFilter();

            // Grid
            _grid = new CPGridView(this.ContextId);
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = 0;
            _grid.RowSpacing = NativeUIUtility.Utility().Densify(1);
            this.AddSubview(_grid);
            _dsh = new RPEditorSettingsDSH(this.ContextId);
            _grid.SetDataSource(_dsh);

            DateTime now = DateUtility.Now();
            // The default range is 9:00 to 17:00 on today's date, built as UTC values.
            DateTime time9 = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(now), DateUtility.GetDayForDate(now), DateUtility.GetYearForDate(now), 9, 0);
            DateTime time5 = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(now), DateUtility.GetDayForDate(now), DateUtility.GetYearForDate(now), 17, 0);
            
            // For a time-period filter, missing range ends are filled with those defaults, and the
            // range is converted to local time so the cells start at local times.
            if (_filter.RuleType == DashboardTimeRuleType.TimePeriod)
            {
                if(_filter.CustomTimeRange == null)
                    _filter.CustomTimeRange = new DateRange();

                if(NativeDateUtility.DateIsNull(_filter.CustomTimeRange.From))
                    _filter.CustomTimeRange.From = time9;

                if(NativeDateUtility.DateIsNull(_filter.CustomTimeRange.To))
                    _filter.CustomTimeRange.To = time5;

                var localDateRange = NativeDataLayerUtility.GetLocalDateRange(_filter.CustomTimeRange);
                time9 = (DateTime)localDateRange.From;
                time5 = (DateTime)localDateRange.To;
            }

            _fromTimeCell = new RPEditorSettingsTimeEntryCell(this.ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From), time9,
                new ObjectBlock(
                    delegate(Object obj)
                    {
                        // Edits are ignored unless the filter is a time period. The cell's local
                        // time is converted to UTC before it is stored, and then the apply button
                        // is enabled.
                        if (_filter.RuleType == DashboardTimeRuleType.TimePeriod)
                        {                            
                            _filter.CustomTimeRange.From = NativeDataLayerUtility.GetUTCDateTime((DateTime) obj);
                            UpdateButton();
                        }
                    }));

            _toTimeCell = new RPEditorSettingsTimeEntryCell(this.ContextId, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To), time5,
                new ObjectBlock(
                    delegate(Object obj)
                    {
                        if (_filter.RuleType == DashboardTimeRuleType.TimePeriod)
                        {
                            _filter.CustomTimeRange.To = NativeDataLayerUtility.GetUTCDateTime((DateTime) obj);  
                            UpdateButton();
                        }
                    }));

            // The tap coordinates are unused. Nothing happens without an apply callback. Otherwise
            // the edited filter is stored in the working snapshot first, so the callback receives
            // it together with the original.
            _applyButton = this.CurrentTheme.CreateConfirmButton(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Apply), new PointExecutionBlock(delegate(double x, double Y)
                {
                    if (this.ApplyFiltersBlock != null)
                    {
                        this.Snapshot.SetFilter(_filter);
                        this.ApplyFiltersBlock(this.OriginalSnapshot, this.Snapshot);
                    }
                }));
            this.AddSubview(_applyButton);

            _inisialized = true;
            // This first build runs only now that _inisialized is true and both time cells exist.
            _dsh.Data = ResolveFilterSettings();

            // Apply starts disabled. Later edits enable it through UpdateButton, and a caller can
            // also change it through the public setter.
            this.SetApplyButtonEnabledState(false);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (w == 0 || h == 0)
                return; // do not need to lay things out if either is 0

            double itemHitSize = this.CurrentTheme.MediumHitSize;
            double vPadding = this.CurrentTheme.Padding20;
            double hPadding = this.CurrentTheme.Padding10;
            double buttonHeight = this.CurrentTheme.SmallHitSize;
            double dividerHeight = NativeUIUtility.Utility().Densify(2);

            // The grid takes all the height above the button and the padding above and below it.
            this.MeasureView(_grid, 0, 0, w, h - (buttonHeight) - (vPadding * 2));

            _applyButton.CalculateSizeToFit();
            // Button width is its text width plus Padding40 on each side. It is centered
            // horizontally, placed vPadding above the bottom edge, and drawn at DisabledOpacity
            // while disabled.
            double buttonWidth = _applyButton.GetCalculatedWidth() + (this.CurrentTheme.Padding40 * 2);
            this.MeasureView(_applyButton, w / 2 - buttonWidth / 2, h - buttonHeight - vPadding, buttonWidth, buttonHeight,
                (_applyButton.IsDisabled()) ? this.CurrentTheme.DisabledOpacity : this.CurrentTheme.RestOpacity);
        }

        public override double GetCalculatedWidth()
        {
            // Fixed width of 350 densified units, cached in _calcWidth.
            _calcWidth = NativeUIUtility.Utility().Densify(350);
            return _calcWidth;
        }

        public override double GetCalculatedHeight()
        {
            double itemHitSize = this.CurrentTheme.MediumHitSize;
            double vPadding = this.CurrentTheme.Padding20;
            double hPadding = this.CurrentTheme.Padding10;
            double buttonHeight = this.CurrentTheme.SmallHitSize;
            // Leaves room for four medium rows, the button and four paddings. E.g. with
            // MediumHitSize 40, SmallHitSize 30 and Padding20 of 20, the height is 160 + 30 + 80 =
            // 270.
            _calcHeight = (itemHitSize * 4) + buttonHeight + (vPadding * 4);
            return _calcHeight;
        }

        private CPList ResolveFilterSettings()
        {
            if (!_inisialized) return null;
            // Rows, all in one group: the All Time option, a spacer, the Time Range option, then
            // the from and to time cells.
            CPList cells = new CPList();

            string group1 = "group";
            // The first block switches the rule type and rebuilds the view. The second sets the
            // row's DisplayBool from the current rule type.
            cells.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AllTime), group1, RPEditorSettingsDisplayValueType.Radial, 
                new ObjectBlock(o =>
                    {
                        _filter.RuleType = DashboardTimeRuleType.AllTime;
                        this.UpdateView();
                    }),
                new ObjectBlock(o =>
                    {
                        ((RPEditorSettingsInfo)o).DisplayBool = (_filter.RuleType == DashboardTimeRuleType.AllTime);
                    })));

            cells.Add(RPEditorSettingsInfo.CreateProperty("Spacer", group1, RPEditorSettingsDisplayValueType.Spacer, null,  null));

            cells.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TimeRange), group1, RPEditorSettingsDisplayValueType.Radial, 
                new ObjectBlock(o =>
                    {
                        _filter.RuleType = DashboardTimeRuleType.TimePeriod;
                        this.UpdateView();
                    }),
                new ObjectBlock(o =>
                    {
                        ((RPEditorSettingsInfo)o).DisplayBool = (_filter.RuleType == DashboardTimeRuleType.TimePeriod);
                        // When Time Range is the active rule, a missing range is created with
                        // today's 9:00 to 17:00 UTC defaults. The range is also assigned to the
                        // working snapshot's dateRange.
                        if (_filter.RuleType == DashboardTimeRuleType.TimePeriod)
                        {
                            if (_filter.CustomTimeRange == null)
                            {
                                DateTime now = DateUtility.Now();
                                _filter.CustomTimeRange = new DateRange();
                                _filter.CustomTimeRange.From = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(now), DateUtility.GetDayForDate(now), DateUtility.GetYearForDate(now), 9, 0);
                                _filter.CustomTimeRange.To = DateUtility.CreateUtcDate(DateUtility.GetMonthForDate(now), DateUtility.GetDayForDate(now), DateUtility.GetYearForDate(now), 17, 0); ;
                            }

                            this.Snapshot.dateRange = _filter.CustomTimeRange;
                        }

                        var dateRange = _filter.CustomTimeRange;
                        // The subtitle with the localized range text is set only when both ends
                        // are present.
                        if (dateRange != null && !NativeDateUtility.DateIsNull(dateRange.From) && !NativeDateUtility.DateIsNull(dateRange.To))
                           ((RPEditorSettingsInfo)o).DisplaySubNameLocalizationKey = FiltersUtility.Utility(ContextId).GetLocalizedTextForTimeRange(dateRange.From, dateRange.To);
                    })));

            cells.Add(RPEditorSettingsInfo.CreateContent(group1, _fromTimeCell));
            cells.Add(RPEditorSettingsInfo.CreateContent(group1, _toTimeCell));

            // The time cells are disabled unless the rule is a time period, and each one is told
            // to re-measure after the change.
            if (_filter.RuleType != DashboardTimeRuleType.TimePeriod)
            {
                _fromTimeCell.Disable();
                _toTimeCell.Disable();
                _fromTimeCell.TriggerSizeChanged();
                _toTimeCell.TriggerSizeChanged();
            }
            else
            {
                _fromTimeCell.Enable();
                _toTimeCell.Enable();
                _fromTimeCell.TriggerSizeChanged();
                _toTimeCell.TriggerSizeChanged();
            }

            return cells;
        }

        /// <summary>
        /// Rebuilds the rows so the radio states and time-cell enablement match the new rule type,
        /// reloads the grid, and then enables apply.
        /// </summary>
        private void UpdateView()
        {
            _dsh.Data = ResolveFilterSettings();
            _grid.UpdateData(true);
            this.UpdateButton();
        }

        private void UpdateButton()
        {
            this.SetApplyButtonEnabledState(true);
            // Re-runs layout so the apply button is redrawn with the opacity for its new state.
            this.TriggerSizeChanged();
        }

        /// <summary>
        /// Does nothing while the apply button has not been created.
        /// </summary>
        public void SetApplyButtonEnabledState(bool enabled)
        {
            if(this._applyButton != null)
            {
                if(enabled)
                {
                    this._applyButton.Enable();
                }
                else
                {
                    this._applyButton.Disable();
                }
            }
        }
    }
}
