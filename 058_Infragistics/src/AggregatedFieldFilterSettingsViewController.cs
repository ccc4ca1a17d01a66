/*
 * Drives the editor for one aggregated or calculated field's filter rule. A disabled header cell
 * shows the field's type icon, caption and aggregation or "calculated" label. A grid lists a Rule
 * row, plus value rows that depend on the chosen rule. _spec.Filter and _rule are shared state:
 * picking a rule writes into the filter, then rebuilds the grid rows and enables the update
 * button. The numeric and date rows read and write the same filter object. LoadSubviews must run
 * before ViewDidLoad, because the data source is attached to the grid created there.
 */
using System;

using Infragistics.ReportPlus.DataLayer.Csi;

namespace Infragistics
{
    public class AggregatedFieldFilterSettingsViewController : FilterSettingsEditorViewControllerBase
    {
        #region ivars
        private Infragistics.ReportPlus.DashboardModel.BaseColumnSpec _spec;
        private bool _isNewFilter;

        private CPGridViewItemIconCell _filterFieldCell;
        private RPEditorSettingsDSH _dsh;
        private CPGridView _gridView;
        private string _popupId;
        private string _rule = "";
        #endregion

        #region constructors
        /// <summary>
        /// The two null base arguments are passed as they stand. For an existing filter, _rule
        /// starts as the string form of the rule already stored in _spec.Filter, so
        /// ResolveGridItems can decide which value rows to show before anything is picked.
        /// </summary>
        public AggregatedFieldFilterSettingsViewController(string contextId, Infragistics.ReportPlus.DashboardModel.BaseColumnSpec spec, string themeName, DoubleObjectBlock filterUpdated, ExecutionBlock cancelBlock, bool isNewFilter) : base(contextId, null, filterUpdated, null, cancelBlock)
        {
            _spec = spec;
            _isNewFilter = isNewFilter;
            if (!isNewFilter)
            {
                _rule = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(_spec.Filter);
            }
        }
        #endregion
        #region core
        public override void LoadSubviews()
        {
            base.LoadSubviews();
            _filterFieldCell = new CPGridViewItemIconCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "filterFieldCell");
            _filterFieldCell.SetIcon(this.GetFilterTypeIcon());
            _filterFieldCell.TextLabel.SetText(_spec.DisplayCaption);
            _filterFieldCell.TextLabel.SetFont((float)this.CurrentTheme.FontSizeBody, CurrentTheme.MediumFont);
            // Sub-text is set only for aggregated or calculated fields. A plain field with
            // Aggregation None leaves the label empty, and calculated wins over any aggregation.
            if (_spec.Aggregation != Infragistics.ReportPlus.DashboardModel.DashboardAggregationType.None || _spec.IsCalculated)
            {
                if (_spec.IsCalculated)
                {
                    _filterFieldCell.SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CalculatedField));
                }
                else
                {
                    _filterFieldCell.SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(Infragistics.ReportPlus.DashboardModel.DashboardEnumSerialization.WriteAggregationType(_spec.Aggregation)));
                }
            }
            // The header cell is display-only. It is disabled and unfocusable, but
            // IgnoreDisabledOpacity keeps it at full opacity, so it reads as a title, not a
            // greyed-out control.
            _filterFieldCell.Data = "filterFieldCell";
            _filterFieldCell.IsFocusable = false;
            _filterFieldCell.IgnoreDisabledOpacity = true;
            _filterFieldCell.Disable();
            _filterFieldCell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            _filterFieldCell.SetCornerRadius(0);
            View.AddSubview(_filterFieldCell);

            _gridView = new CPGridView(ContextId);
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = 0;            
            _gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
            View.AddSubview(_gridView);

            // LoadBottomButtons runs after both views are added.
            LoadBottomButtons();
        }
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.Data = ResolveGridItems();
            _gridView.SetDataSource(_dsh);

            // A new filter has no rule yet, so the update button stays disabled until
            // ShowRulePicker enables it.
            SetUpdateButtonEnabledState(!_isNewFilter);
        }
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);
            
            // x is 0, so both views span the full width w. With h=600, Padding20=20,
            // LargeHitSize=48 and Padding10=10, the header sits at y 20–68 and the grid at y 68
            // with height 600-(68+48+10)=474. That leaves a hit-size band plus margin at the
            // bottom.
            double x = 0;
            double lateralMarg = this.CurrentTheme.Padding20;
            double verticalMarg = this.CurrentTheme.Padding10;
            double yOffset = lateralMarg;
            double hitSize = this.CurrentTheme.LargeHitSize;

            View.MeasureView(_filterFieldCell, x, yOffset, w - x * 2, hitSize);

            yOffset += hitSize;

            View.MeasureView(_gridView, x, yOffset, w - x * 2, h - (yOffset + hitSize + verticalMarg));          
        }
        #endregion

        #region overrides
        protected override string GetFilterTitle()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataFilter);
        }
        /// <summary>
        /// The tabular field's type wins when present; otherwise the spec's own Type is used. The
        /// String initial value is overwritten on both branches, so both the icon and its color
        /// follow the field's actual type.
        /// </summary>
        private Infragistics.ReportPlus.DashboardModel.DashboardDataType GetDataTypeForIcon()
        {
            var dataType = Infragistics.ReportPlus.DashboardModel.DashboardDataType.String;
            if (_spec.TabularField != null)
            {
                dataType = _spec.TabularField.FieldType;
            }
            else 
            {
                dataType = _spec.Type;
            }
            return dataType;
        }
        protected override PathIcon GetFilterTypeIcon()
        {
            return FiltersUtility.Utility(ContextId).GetIconForDataType(GetDataTypeForIcon());
        }
        protected override int GetFilterTypeColor()
        {
            return FiltersUtility.Utility(ContextId).GetIconColorForDataType(GetDataTypeForIcon());            
        }
        protected override string GetUpdateButtonText()
        {
            if (!_isNewFilter)
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateFilter);
            else
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateFilter);
        }
        #endregion

        #region actions
        /// <summary>
        /// Rebuilt after every rule or date change. The Rule row is always first. A spacer and
        /// numeric RuleValue row are added only when the current filter and _rule take a non-date
        /// input, and From and To rows only when they take a date input. Because the rows depend on
        /// _rule, they only change when the grid is rebuilt.
        /// </summary>
        private CPList ResolveGridItems()
        {
            CPList gridItems = new CPList();

            string group = "group";

            gridItems.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Rule), group, RPEditorSettingsDisplayValueType.String, (obj) =>
            {
                ShowRulePicker((RPEditorSettingsStringCell)obj);
            }, (obj) =>
            {
                var info = ((RPEditorSettingsInfo)obj);
                // While _isNewFilter is true the row shows a "select a rule" prompt rather than
                // the filter's rule text. ShowRulePicker clears the flag once a rule is chosen.
                if (_isNewFilter)
                {
                    info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectARule);
                }
                else
                {
                    _rule = FiltersUtility.Utility(ContextId).ConvertRuleTypeToString(_spec.Filter);
                    info.DisplayString = _rule;
                }
            }));

            if (FiltersUtility.Utility(ContextId).DoesFilterRuleHaveNonDateInput(_spec.Filter, _rule))
            {
                gridItems.Add(RPEditorSettingsInfo.CreateProperty("Spacer", group, RPEditorSettingsDisplayValueType.Spacer, null, null));

                gridItems.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RuleValue), group, RPEditorSettingsDisplayValueType.Numeric, (obj) =>
                {
                    HandleRuleValueSelector((RPEditorSettingsInfo)obj);
                    
                }, (obj) =>
                {
                    SetupRuleValue((RPEditorSettingsInfo)obj);
                }));
            }
            if (FiltersUtility.Utility(ContextId).DoesFilterRuleHaveDateInput(_spec.Filter, _rule))
            {
                gridItems.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.From), group, RPEditorSettingsDisplayValueType.String, (obj) =>
                {
                    ShowDatePicker((RPEditorSettingsStringCell)obj, true);
                }, (obj) =>
                {
                    SetupFromDate((RPEditorSettingsInfo)obj);
                }));
                gridItems.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.To), group, RPEditorSettingsDisplayValueType.String, (obj) =>
                {
                    ShowDatePicker((RPEditorSettingsStringCell)obj, false);
                }, (obj) =>
                {
                    SetupToDate((RPEditorSettingsInfo)obj);
                }));
            }

            return gridItems;
        }
        /// <summary>
        /// On a pick, the block stores the rule string, writes it into the filter and clears
        /// _isNewFilter. It then rebuilds and refreshes the grid so the right value rows appear,
        /// and enables the update button. The block itself runs after the filter setup below.
        /// </summary>
        private void ShowRulePicker(RPEditorSettingsStringCell cell)
        { 
            CancellableObjectBlock pickerBlock = new CancellableObjectBlock((obj) =>
            {
                this._rule = (string)obj;
                var info = (RPEditorSettingsInfo)cell.Data;

                FiltersUtility.Utility(ContextId).SetRuleTypeToFilter(this._spec.Filter, this._rule);
                info.DisplayString = this._rule;

                 this._isNewFilter = false;
                _dsh.Data = this.ResolveGridItems();
                _gridView.UpdateData(true);
                SetUpdateButtonEnabledState(true);
                return true;
            });

            // A spec without a filter gets a default one for its type, so the picker and the later
            // value setters have an object to write into.
            if (_spec.Filter == null)
            {
                _spec.Filter = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.CreateDefaultFilterForType(_spec.Type);
            }

            // The filter type is forced to AggregatedFilter each time the picker opens, before the
            // rule list is built from it.
            _spec.Filter.FilterType = Infragistics.ReportPlus.DashboardModel.DashboardFilterEnumType.AggregatedFilter;
            var ruleList = FiltersUtility.Utility(ContextId).GetRuleByPopupItemsForFilter(_spec.Filter, pickerBlock, false);
            cell.ShowCellPopup(ruleList);            
        }
        /// <summary>
        /// Reads the current numeric rule value from the filter for display; the row shows no icon.
        /// </summary>
        private void SetupRuleValue(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.RuleValue;
            info.DisplayNumeric = FiltersUtility.Utility(ContextId).GetNumericFilterRuleValue(_spec.Filter);
            info.DisplayIcon = null;
        }
        /// <summary>
        /// Writes the value shown in the row back into the filter.
        /// </summary>
        private void HandleRuleValueSelector(RPEditorSettingsInfo info)
        {
            FiltersUtility.Utility(ContextId).SetNumericFilterRuleValue(_spec.Filter, info.DisplayNumeric);
        }
        /// <summary>
        /// From and To share the same date icon and appearance; only the label and which end of the
        /// filter's date range is shown differ.
        /// </summary>
        private void SetupFromDate(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.From;
            info.DisplayString = FiltersUtility.Utility(ContextId).GetLocalizedTextForStartDateFromFilter(_spec.Filter);
            info.TriggerIcon = EMIcons.Icons().GetDateIcon(ContextId);
            FiltersUtility.Utility(ContextId).SetDateFilterCellAppearance(info);
        }
        private void SetupToDate(RPEditorSettingsInfo info)
        {
            info.DisplayNameLocalizationKey = EMLocalizationKeys.To;
            info.DisplayString = FiltersUtility.Utility(ContextId).GetLocalizedTextForEndDateFromFilter(_spec.Filter);
            info.TriggerIcon = EMIcons.Icons().GetDateIcon(ContextId);
            FiltersUtility.Utility(ContextId).SetDateFilterCellAppearance(info);
        }
        /// <summary>
        /// range is a local captured by all three callbacks, so a range created in DateSelected is
        /// the one the popup's close block later writes to the filter. _popupId is kept in a field
        /// because DateSelected must close the popup that ShowContentPopup returns afterwards.
        /// </summary>
        private void ShowDatePicker(RPEditorSettingsStringCell cell, bool from)
        {
            // create the coponent
            var picker = new CPCompactMonthView(ContextId);
            picker.SetClearText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Clear));
            picker.SetTodayText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Today));

            // set the selected date
            Infragistics.ReportPlus.DashboardModel.DateRange range = FiltersUtility.GetDateRangeFromFilter(_spec.Filter);
            if (range != null)
            {
                // The picker preselects only the end being edited, and only when that end holds a
                // non-null date.
                if (from && !NativeDateUtility.DateIsNull(range.From))
                {
                    picker.SelectDateTime((DateTime)range.From);
                }
                else if (!from && !NativeDateUtility.DateIsNull(range.To))
                {
                    picker.SelectDateTime((DateTime)range.To);
                }
            }

            picker.DateCleared = () =>
            {
                // Clearing has no effect when the filter had no range, because a range is only
                // created on selection.
                if(range != null)
                {
                    if(from)
                    {
                        range.From = null;
                    }
                    else
                    {
                        range.To = null;
                    }
                }
            };

            // set the date selected block
            picker.DateSelected = (date) =>
            {
                if (range == null)
                {
                    range = new Infragistics.ReportPlus.DashboardModel.DateRange();
                }
                if (from)
                {
                    range.From = CPDateTime.ToNullableDateTime(date);
                }
                else
                {
                    range.To = CPDateTime.ToNullableDateTime(date);
                }

                // Selecting a date closes the popup at once, which triggers the close block below.
                CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
            };

            // show the popup
            _popupId = CPPopupManager.ShowContentPopup(cell.Button, cell, picker, NativeUIUtility.Utility().Dedensify(365), NativeUIUtility.Utility().Densify(365), CPPopupPosition.Right, null, new ExecutionBlock(() =>
            {
                // On close, both ends (null where unset or cleared) are written into the filter.
                // The grid is then rebuilt so the From and To rows show the new text.
                DateTime? fromDate = range != null ? range.From : null;
                DateTime? toDate = range != null ? range.To : null;
                FiltersUtility.Utility(ContextId).SetDateRangeToFilter(_spec.Filter, fromDate, toDate);
                _dsh.Data = this.ResolveGridItems();
                _gridView.UpdateData(true);
            }));
        }
        #endregion
    }
}
