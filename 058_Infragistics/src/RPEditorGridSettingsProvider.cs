/*
 * Builds the grid and pivot visualization settings rows and writes their edits back to the grid
 * settings, the widget proxy or the pivot data spec. The constructor fills in a default style, so
 * the alignment and fixed-column handlers can dereference Settings.Style. ResolveSettingsList
 * picks rows by grid type, with overridable rules for the fix-first-column and grand-totals
 * options. Paged rows appear only when the widget supports them and they are not disabled.
 * SettingsUpdatedByVisualization sets or clears that disabled flag from the data spec's blending
 * state, then refreshes the view.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics {
    public class RPEditorGridSettingsProvider : RPEditorBaseSettingsProvider {
        /// <summary>
        /// Kept so SettingsUpdatedByVisualization can read and clear the row's checked state. It
        /// stays null until a list containing the paged-rows row has been built.
        /// </summary>
        private RPEditorSettingsInfo _pagedRowsSetting;
        private RPEditorSettingsInfo _pagedRowsSizeSetting;
        /// <summary>
        /// True while the widget's tabular data spec contains blending. In that state the next
        /// rebuild leaves out the paged-rows rows and turns paging off.
        /// </summary>
        private bool _pagedRowsDisabled;

        public RPEditorGridSettingsProvider(CPViewBase parentView,
            VisualizationDataSpec vizSpec, VisualizationSettings settings)
            : base(parentView, vizSpec, settings) {
            // A missing style gets right-aligned numbers, left-aligned text and dates, and unfixed
            // left columns.
            var grid = this.Settings;
            if (grid.Style == null) {
                grid.Style = new GridVisualizationStyle();
                grid.Style.NumericAlignment = DashboardTextAlignment.Right;
                grid.Style.TextAlignment = DashboardTextAlignment.Left;
                grid.Style.DateAlignment = DashboardTextAlignment.Left;
                grid.Style.FixedLeftColumns = false;
            }
        }
        public GridVisualizationSettings Settings {
            get { return (GridVisualizationSettings)_settings; }
        }
        public override CPList ResolveSettingsList() {
            CPList retList = base.ResolveSettingsList();
            VisualizationType gridType = VisualizationHelper.ResolveType(this.Settings);
            string empty = "";
            PathIcon stringIcon = EMIcons.Icons().GetStringIcon(ContextId);
            stringIcon.Color = ThemeManager.Theme(ContextId).TextTypeColor.Color;
            // The three alignment rows share their handlers and are told apart by the keys "text",
            // "numeric" and "date". A key that is not one of these matches no branch in the
            // handlers.
            retList.Add(RPEditorSettingsInfo.CreatePropertyWithTitleIcon(EMLocalizationKeys.TextFieldsAlignment, stringIcon, empty, 
                RPEditorSettingsDisplayValueType.String, (o) => {
                    ShowTextAlignmentList(o as RPEditorSettingsBaseCell, "text", Settings.Style.TextAlignment);
                }, (i) => {
                    SetupTextAlignment(i as RPEditorSettingsInfo, "text");
                }));
            PathIcon numericIcon = EMIcons.Icons().GetNumericIcon(ContextId);
            numericIcon.Color = ThemeManager.Theme(ContextId).NumericTypeColor.Color;
            retList.Add(RPEditorSettingsInfo.CreatePropertyWithTitleIcon(EMLocalizationKeys.NumberFieldsAlignment, numericIcon, empty, 
                RPEditorSettingsDisplayValueType.String, (o) => {
                    ShowTextAlignmentList(o as RPEditorSettingsBaseCell, "numeric", Settings.Style.NumericAlignment);
                }, (i) => {
                    SetupTextAlignment(i as RPEditorSettingsInfo, "numeric");
                }));
            PathIcon dateIcon = EMIcons.Icons().GetDateIcon(ContextId);
            dateIcon.Color = ThemeManager.Theme(ContextId).DateTypeColor.Color;
            retList.Add(RPEditorSettingsInfo.CreatePropertyWithTitleIcon(EMLocalizationKeys.DateFieldsAlignment, dateIcon, empty, 
                RPEditorSettingsDisplayValueType.String, (o) => {
                    ShowTextAlignmentList(o as RPEditorSettingsBaseCell, "date", Settings.Style.DateAlignment);
                }, (i) => {
                    SetupTextAlignment(i as RPEditorSettingsInfo, "date");
                }));
            retList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.FontSize, empty, 
                RPEditorSettingsDisplayValueType.String, (o) => {
                    ShowFontSizeList(o as RPEditorSettingsBaseCell);
                }, (i) => {
                    SetupFontSize(i as RPEditorSettingsInfo);
                }));
            if (ShowFixFirstColumn(gridType)) {
                retList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.FixFirstColumn, empty, 
                    RPEditorSettingsDisplayValueType.Bool, (i) => {
                        FixFirstColumnValueChanged(i as RPEditorSettingsInfo);
                    }, (i) => {
                        SetupFixFirstColumn(i as RPEditorSettingsInfo);
                    }));
            }
            // If paged rows are not offered, paging is forced off on both the settings and the
            // proxy. The change is reported only when PagedRows was true before, so repeated
            // rebuilds do not send repeated updates.
            if (VisualizationHelper.ShouldShowPagedRows(WidgetProxy, gridType) && !_pagedRowsDisabled) {
                _pagedRowsSetting = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowPagedRows, empty, 
                    RPEditorSettingsDisplayValueType.Bool, (i) => {
                        ShowPagedRowsValueChanged(i as RPEditorSettingsInfo);
                    }, (i) => {
                        SetupShowPagedRows(i as RPEditorSettingsInfo);
                    });
                retList.Add(_pagedRowsSetting);
                _pagedRowsSizeSetting = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.PagedRowsSize, empty,
                    RPEditorSettingsDisplayValueType.Numeric, (i) => {
                        PagedRowsSizeValueChanged(i as RPEditorSettingsInfo);
                    }, (i) => {
                        SetupPagedRowsSize(i as RPEditorSettingsInfo);
                    });
                retList.Add(_pagedRowsSizeSetting);
            } else {
                bool changed = Settings.PagedRows;
                Settings.PagedRows = false;
                WidgetProxy.PagingEnabled = false;
                if (changed) {
                    NotifySettingsUpdated(true);
                }
            }
            if (ShowGrandTotalsOption(gridType)) {
                retList.Add(RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Spacer, null, null));
                retList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowGrandTotals, empty, 
                    RPEditorSettingsDisplayValueType.Bool, (i) => {
                        ShowGrandTotalsValueChanged(i as RPEditorSettingsInfo);
                    }, (i) => {
                        SetupShowGrandTotals(i as RPEditorSettingsInfo);
                    }));
            }
            return retList;
        }
        /// <summary>
        /// By default, pivots hide the fixed-first-column option and show the grand-totals option,
        /// and all other grid types do the reverse. Subclasses can override either rule.
        /// </summary>
        protected virtual bool ShowFixFirstColumn(VisualizationType gridType) {
            return gridType != VisualizationType.Pivot;
        }
        protected virtual bool ShowGrandTotalsOption(VisualizationType gridType) {
            return gridType == VisualizationType.Pivot;
        }
        private void SetupTextAlignment(RPEditorSettingsInfo info, string type) {
            if (type.Equals("text")) {
                info.SelectionIcon = GetAlignmentIcon(Settings.Style.TextAlignment);
            } else if (type.Equals("numeric")) {
                info.SelectionIcon = GetAlignmentIcon(Settings.Style.NumericAlignment);
            } else if (type.Equals("date")) {
                info.SelectionIcon = GetAlignmentIcon(Settings.Style.DateAlignment);
            }
        }
        /// <summary>
        /// The selected item is found by comparing each of the three alignments with the current
        /// value passed in by the caller.
        /// </summary>
        private void ShowTextAlignmentList(RPEditorSettingsBaseCell cell, string type, DashboardTextAlignment currentSelection) {
            CPList alignmentList = new CPList();
            alignmentList.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Left,
                EMIcons.Icons().GetAlignLeftIcon(), currentSelection == DashboardTextAlignment.Left, type, cell.CurrentHeight));
            alignmentList.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Center,
                EMIcons.Icons().GetAlignCenterIcon(), currentSelection == DashboardTextAlignment.Center, type, cell.CurrentHeight));
            alignmentList.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.Right,
                EMIcons.Icons().GetAlignRightIcon(), currentSelection == DashboardTextAlignment.Right, type, cell.CurrentHeight));
            cell.ShowCellPopup(alignmentList);
        }
        private CPPopupListItem CreateItemForTextAlignmentType(DashboardTextAlignment type,
            PathIcon icon, bool isSelected, string fieldType, double height) {
            string internalValue = DashboardEnumSerialization.WriteTextAlignment(type);
            // The serialized alignment string is used both as the localization key for the label
            // and as the value that TextAlignmentSelected parses back.
            return new CPPopupListItem(ContextId, icon, 0, NativeEMLocalizeUtil.Localize(internalValue), isSelected, internalValue, height, (o) => {
                TextAlignmentSelected((string)o, fieldType);
                return true;
            });
        }
        /// <summary>
        /// A fieldType that matches none of the three keys still triggers a notification, without
        /// changing any alignment.
        /// </summary>
        private void TextAlignmentSelected(string type, string fieldType) {
            DashboardTextAlignment newAlignment = DashboardEnumDeserialization.ReadTextAlignment(type);
            if (fieldType.Equals("text")) {
                Settings.Style.TextAlignment = newAlignment;
            } else if (fieldType.Equals("numeric")) {
                Settings.Style.NumericAlignment = newAlignment;
            } else if (fieldType.Equals("date")) {
                Settings.Style.DateAlignment = newAlignment;
            }
            NotifySettingsUpdated(true);
        }
        /// <summary>
        /// Shows the serialized font-size string, whereas the popup items use the localized text.
        /// </summary>
        private void SetupFontSize(RPEditorSettingsInfo info) {
            info.DisplayString = DashboardEnumSerialization.WriteFontSizeType(Settings.FontSize);
        }
        private void ShowFontSizeList(RPEditorSettingsBaseCell cell) {
            CPList fontList = new CPList();
            fontList.Add(CreateItemForFontSizeType(DashboardFontSizeType.Small, cell.CurrentHeight));
            fontList.Add(CreateItemForFontSizeType(DashboardFontSizeType.Medium, cell.CurrentHeight));
            fontList.Add(CreateItemForFontSizeType(DashboardFontSizeType.Large, cell.CurrentHeight));
            cell.ShowCellPopup(fontList);
        }
        private CPPopupListItem CreateItemForFontSizeType(DashboardFontSizeType type,
            double height) {
            string internalValue = DashboardEnumSerialization.WriteFontSizeType(type);
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(internalValue), Settings.FontSize == type, internalValue, height, (o) => {
                FontSizeSelected((string)o);
                return true;
            });
        }
        private void FontSizeSelected(string type) {
            DashboardFontSizeType newType = DashboardEnumDeserialization.ReadFontSizeType(type);
            Settings.FontSize = newType;
            NotifySettingsUpdated(true);
        }
        private void SetupFixFirstColumn(RPEditorSettingsInfo info) {
            info.DisplayBool = Settings.Style.FixedLeftColumns;
        }
        private void FixFirstColumnValueChanged(RPEditorSettingsInfo info) {
            Settings.Style.FixedLeftColumns = info.DisplayBool;
            NotifySettingsUpdated(true);
        }
        private void SetupShowPagedRows(RPEditorSettingsInfo info) {
            info.DisplayBool = Settings.PagedRows;
        }
        /// <summary>
        /// Keeps Settings.PagedRows and the proxy's PagingEnabled in step.
        /// </summary>
        private void ShowPagedRowsValueChanged(RPEditorSettingsInfo info) {
            Settings.PagedRows = info.DisplayBool;
            WidgetProxy.PagingEnabled = info.DisplayBool;
            NotifySettingsUpdated(true);
        }
        private void SetupPagedRowsSize(RPEditorSettingsInfo info) {
            info.DisplayNumeric = Settings.PagedRowsSize;
        }
        private void PagedRowsSizeValueChanged(RPEditorSettingsInfo info) {
            // The numeric field is converted to an int, with 50 passed to ToInt as the default.
            Settings.PagedRowsSize = NativeDataLayerUtility.ToInt(info.DisplayNumeric, 50);
            NotifySettingsUpdated(true);
        }
        /// <summary>
        /// Grand totals are stored on the pivot data spec, not on the settings. The cast assumes a
        /// pivot spec, which matches ShowGrandTotalsOption showing this row only for pivots by
        /// default.
        /// </summary>
        private void SetupShowGrandTotals(RPEditorSettingsInfo info) {
            info.DisplayBool = ((PivotVisualizationDataSpec)_vizSpec).ShowGrandTotals;
        }
        /// <summary>
        /// Reports the change through NotifyVizSpecUpdated, because the value lives in the data
        /// spec.
        /// </summary>
        private void ShowGrandTotalsValueChanged(RPEditorSettingsInfo info) {
            ((PivotVisualizationDataSpec)_vizSpec).ShowGrandTotals = info.DisplayBool;
            NotifyVizSpecUpdated();
        }
        /// <summary>
        /// With blending, a checked paged-rows row is unchecked, and the row is marked disabled
        /// whether or not it was checked. Without blending it is enabled again. The page size is
        /// then copied from the proxy, and RefreshView is invoked. This only happens once the
        /// paged-rows row exists and the widget's spec is tabular.
        /// </summary>
        public override void SettingsUpdatedByVisualization(VisualizationSettings settings) {
            base.SettingsUpdatedByVisualization(settings);
            if (settings != null) {
                if (_pagedRowsSetting != null && WidgetProxy.Widget.DataSpec is TabularDataSpec) {
                    bool pageRowsIsOptional = ((TabularDataSpec)WidgetProxy.Widget.DataSpec).ContainsBlending;
                    if (pageRowsIsOptional && _pagedRowsSetting.DisplayBool) {
                        _pagedRowsSetting.DisplayBool = false;
                        _pagedRowsDisabled = true;
                    } else if (pageRowsIsOptional && !_pagedRowsSetting.DisplayBool) {
                        _pagedRowsDisabled = true;
                    } else if (!pageRowsIsOptional) {
                        _pagedRowsDisabled = false;
                    }
                    Settings.PagedRowsSize = WidgetProxy.PagingPageSize;
                    this.RefreshView.Invoke();
                }
            }
        }
    }
}
