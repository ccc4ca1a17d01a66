/*
 * Builds the gauge visualization's settings rows and turns each row's edits back into changes on
 * the gauge settings. ResolveSettingsList builds the rows for the current view type. Each row gets
 * a setup callback that copies the current model state into the row, and a change callback that
 * validates the edit, writes it into Settings and calls NotifySettingsUpdated. The three band rows
 * all index Settings.GaugeBands by 0, 1 and 2. Band two's threshold is band one's value, and band
 * one's range runs from its own value up to band zero's value. The color and shape popup keeps a
 * clone of the band it edits, and compares against that clone when the popup closes.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Linq;

namespace Infragistics {
    public class RPEditorGaugeSettingsProvider : RPEditorBaseSettingsProvider {
        /// <summary>
        /// Passed through to each RPEditorBandsView that the color and shape popup creates.
        /// </summary>
        private readonly IDataClientFactory dataClientFactory;
        /// <summary>
        /// Holds the content view of the most recently opened color and shape popup.
        /// </summary>
        private RPEditorSettingsView _bandsView;
        /// <summary>
        /// Snapshot of the band taken when its popup opens; BandConfigClosed compares the band
        /// against it to decide whether anything changed.
        /// </summary>
        private GaugeBand _preEditBand;
        public RPEditorGaugeSettingsProvider(IDataClientFactory dataClientFactory, CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings)
            : base(parentView, vizSpec, settings) {
            this.dataClientFactory = dataClientFactory;
        }
        public GaugeVisualizationSettings Settings {
            get { return (GaugeVisualizationSettings)_settings; }
        }
        /// <summary>
        /// The conditional view gets an on/off formatting switch, and the band defaults are forced
        /// to single values. Other views get a min/max limits row, a spacer and a comparison-type
        /// row. All views then get three band rows in index order 0, 1, 2.
        /// </summary>
        public override CPList ResolveSettingsList() {
            CPList retList = base.ResolveSettingsList();
            var viewType = Settings.ViewType;
            string empty = "";
            string minValueStr = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MinValue);
            string tooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LimitsTooltip);
            CPList minValueTriggers = new CPList {
                new InteractionTrigger {
                    Value = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MinimumValue) }
            };
            string maxValueStr = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaxValue);
            CPList maxValueTriggers = new CPList {
                new InteractionTrigger {
                    Value = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaximumValue) }
            };
            if (viewType == DashboardGaugeViewType.Conditional) {
                string item = empty;
                // The switch row is wired to Settings.SingleValueFormattingEnabled through the
                // setup and change callbacks.
                retList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ConditionalFormatting, item, RPEditorSettingsDisplayValueType.Switch, (o) => {
                    ConditionalFormattingEnabledChanged(o as RPEditorSettingsInfo);
                }, (i) => {
                    SetupConditionalFormattingEnabled(i as RPEditorSettingsInfo);
                }));
                // Runs on every rebuild of the list in conditional view, so bands of any other
                // type are turned back into single-value bands each time.
                EnsureSingleValueDefaults();
            } else {
                string item = empty;
                // The min and max fields share one tooltip, and each has its own trigger text.
                retList.Add(RPEditorSettingsInfo.CreateMinMaxProperty(EMLocalizationKeys.Limits, item,
                    RPEditorSettingsDisplayValueType.MinMax,
                    minValueStr, tooltip, minValueTriggers, maxValueStr, tooltip, maxValueTriggers, (o) => {
                        LimitsChanged(o as RPEditorSettingsInfo);
                    }, (i) => {
                        SetupLimits(i as RPEditorSettingsInfo);
                    }));
                retList.Add(RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Spacer));
                string item0 = empty;
                retList.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ComparisonType, item0, RPEditorSettingsDisplayValueType.String, (o) => {
                    ShowComparisonList(o as RPEditorSettingsBaseCell);
                }, (i) => {
                    SetupComparison(i as RPEditorSettingsInfo);
                }));
            }
            // Band rows are disabled only in conditional view while formatting is off; other views
            // always allow editing.
            bool bandsDisabled = viewType == DashboardGaugeViewType.Conditional && !Settings.SingleValueFormattingEnabled;
            BandBase bandZero = Settings.GaugeBands[(int)GaugeBandIndex.Zero];
            BandBase bandOne = Settings.GaugeBands[(int)GaugeBandIndex.One];
            BandBase bandTwo = Settings.GaugeBands[(int)GaugeBandIndex.Two];
            string singleValuePromptStr = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueIsParam);
            string item1 = empty;
            var singleValueTriggers = new CPList() {
                new InteractionTrigger( "≥ ")
            };
			RPEditorSettingsInfo bZero = RPEditorSettingsInfo.CreateBandProperty(singleValuePromptStr, singleValueTriggers, item1, RPEditorSettingsDisplayValueType.Band, (o) => {
				ShowColorShapePicker(o as RPEditorSettingsBandCell, (int)GaugeBandIndex.Zero);
			}, (i) => {
				SetupBandValue(i as RPEditorSettingsInfo, (int)GaugeBandIndex.Zero);
			}, (o) => {
				BandValueChanged(o as RPEditorSettingsInfo, (int)GaugeBandIndex.Zero);
			});
			bZero.IsDisabled = bandsDisabled;
			retList.Add(bZero);

			string b1RoleStr = singleValuePromptStr + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueAndParam);
			string item3 = empty;
			// The two labels are built from the band values at the time the list is built. They
			// read as the range "≥ band one value" and "< band zero value".
			var triggersOne = new CPList {
				new InteractionTrigger("≥ " + VisualizationHelper.GetBandValueString(bandOne)),
				new InteractionTrigger("< " + VisualizationHelper.GetBandValueString(bandZero))
			};
			RPEditorSettingsInfo bOne = RPEditorSettingsInfo.CreateBandProperty(b1RoleStr, triggersOne, item3, RPEditorSettingsDisplayValueType.Band, (o) => {
				ShowColorShapePicker(o as RPEditorSettingsBandCell, (int)GaugeBandIndex.One);
			}, (i) => {
				SetupBandValue(i as RPEditorSettingsInfo, (int)GaugeBandIndex.One);
			}, null);
			retList.Add(bOne);
			bOne.IsDisabled = bandsDisabled;

			var triggersTwo = new CPList {
				new InteractionTrigger("< ")
			};
			RPEditorSettingsInfo bTwo = RPEditorSettingsInfo.CreateBandProperty(singleValuePromptStr, triggersTwo, item1, RPEditorSettingsDisplayValueType.Band, (o) => {
				ShowColorShapePicker(o as RPEditorSettingsBandCell, (int)GaugeBandIndex.Two);
			}, (i) => {
				SetupBandValue(i as RPEditorSettingsInfo, (int)GaugeBandIndex.Two);
			}, (o) => {
				// Band two's number is really band one's threshold, so an edit to it is written to
				// band one rather than band two.
				BandValueChanged(o as RPEditorSettingsInfo, (int)GaugeBandIndex.One);
			});
			bTwo.IsDisabled = bandsDisabled;
			retList.Add(bTwo);
            return retList;
        }
        /// <summary>
        /// Does nothing when there are fewer than three bands. Otherwise it makes bands 0 to 2
        /// compare by single value, and gives any band with no shape a dot so that it shows up.
        /// </summary>
        private void EnsureSingleValueDefaults() {
            if (Settings.GaugeBands == null || Settings.GaugeBands.Count < 3) {
                return;
            }
            for (int i = 0; i < 3; i++) {
                BandBase band = Settings.GaugeBands[i];
                band.Type = DashboardBandType.SingleValue;
                if (band.Shape == DashboardShapeType.None) {
                    band.Shape = DashboardShapeType.Dot;
                }
            }
        }
        /// <summary>
        /// Creates missing bounds lazily. A ZeroValue minimum or a MaxValue maximum is shown as an
        /// empty (null) field, and only fixed bounds show a number. LimitsChanged relies on this
        /// having run first, because it dereferences both bounds.
        /// </summary>
        private void SetupLimits(RPEditorSettingsInfo info) {
            if (Settings.Minimum == null) {
                Settings.Minimum = new Bound();
                Settings.Minimum.ValueType = DashboardBoundValueType.ZeroValue;
            }
            if (Settings.Maximum == null) {
                Settings.Maximum = new Bound();
                Settings.Maximum.ValueType = DashboardBoundValueType.MaxValue;
            }
            info.MinValue = (Settings.Minimum.ValueType == DashboardBoundValueType.ZeroValue) ? null : Settings.Minimum.Value;
            info.MaxValue = (Settings.Maximum.ValueType == DashboardBoundValueType.MaxValue) ? null : Settings.Maximum.Value;
        }
        /// <summary>
        /// An edit that fails validation, or that leaves both values the same, is dropped without
        /// notifying. Otherwise an empty field maps back to the automatic bound type and a filled
        /// one maps to FixValue. For example, min empty and max 200 gives a ZeroValue minimum and a
        /// fixed maximum of 200.
        /// </summary>
        private void LimitsChanged(RPEditorSettingsInfo info) {
            if (!ValidateMinAndMax(info.MinValue, info.MaxValue)) {
                return;
            }
            if (RPEditorSettingsInfo.AreValuesEqual(Settings.Minimum.Value, info.MinValue) &&
                RPEditorSettingsInfo.AreValuesEqual(Settings.Maximum.Value, info.MaxValue)) {
                return;
            }
            if (NativeDataLayerUtility.IsNull(info.MinValue)) {
                Settings.Minimum.ValueType = DashboardBoundValueType.ZeroValue;
            } else {
                Settings.Minimum.ValueType = DashboardBoundValueType.FixValue;
            }
            if (NativeDataLayerUtility.IsNull(info.MaxValue)) {
                Settings.Maximum.ValueType = DashboardBoundValueType.MaxValue;
            }
            else {
                Settings.Maximum.ValueType = DashboardBoundValueType.FixValue;
            }
            Settings.Minimum.Value = info.MinValue;
            Settings.Maximum.Value = info.MaxValue;
            NotifySettingsUpdated(true);
        }
        private void SetupConditionalFormattingEnabled(RPEditorSettingsInfo info) {
            info.DisplayBool = Settings.SingleValueFormattingEnabled;
        }
        private void ConditionalFormattingEnabledChanged(RPEditorSettingsInfo info) {
            Settings.SingleValueFormattingEnabled = info.DisplayBool;
            NotifySettingsUpdated(true);
        }
        /// <summary>
        /// Only band zero's type is shown, because ComparisonSelected keeps bands zero and one on
        /// the same type.
        /// </summary>
        private void SetupComparison(RPEditorSettingsInfo info) {
            BandBase bandZero = Settings.GaugeBands[(int)GaugeBandIndex.Zero];
            info.DisplayString = VisualizationHelper.GetDashboardBandTypeString(bandZero.Type);
        }
        /// <summary>
        /// Offers just Percent and Value, and marks whichever one matches band zero's current type
        /// as selected.
        /// </summary>
        private void ShowComparisonList(RPEditorSettingsBaseCell cell) {
            BandBase bandZero = Settings.GaugeBands[(int)GaugeBandIndex.Zero];
            CPList percentOrValue = new CPList();
            percentOrValue.Add(CreateItemForComparisonType(DashboardBandType.Percent, bandZero.Type == DashboardBandType.Percent, cell.CurrentHeight));//Percent
            percentOrValue.Add(CreateItemForComparisonType(DashboardBandType.SingleValue, bandZero.Type == DashboardBandType.SingleValue, cell.CurrentHeight));//Value
            cell.ShowCellPopup(percentOrValue);
        }
        private CPPopupListItem CreateItemForComparisonType(DashboardBandType type,
            bool isSelected, double height) {
            string key = VisualizationHelper.GetDashboardBandTypeString(type);
            string internalValue = DashboardEnumSerialization.WriteBandType(type);
            // The item's internal value is the serialized band-type string, which
            // ComparisonSelected reads back into the enum.
            return new CPPopupListItem(ContextId, null, 0, key, isSelected, internalValue, height, (o) => {
                ComparisonSelected((string)o);
                return true;
            });
        }
        /// <summary>
        /// Updates bands zero and one together. Band two's type is left untouched.
        /// </summary>
        private void ComparisonSelected(string val) {
            DashboardBandType type = DashboardEnumDeserialization.ReadBandType(val);
            BandBase bandZero = Settings.GaugeBands[(int)GaugeBandIndex.Zero];
            GaugeBand band = Settings.GaugeBands[(int)GaugeBandIndex.One];
            bandZero.Type = type;
            band.Type = type;
            NotifySettingsUpdated(true);
        }
        /// <summary>
        /// Clones the band before opening the popup so the close handler has the state from before
        /// the edit. The popup edits the band instance directly.
        /// </summary>
        private void ShowColorShapePicker(RPEditorSettingsBandCell cell, int index) {
            _preEditBand = (GaugeBand)Settings.GaugeBands[index].Clone();
            bool isConditionalView = Settings.ViewType == DashboardGaugeViewType.Conditional;
            _bandsView = new RPEditorBandsView(dataClientFactory, ContextId, null, null, Settings.GaugeBands[index], DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId), isConditionalView);
            double popupHeight = _bandsView.GetContentHeight();
            // The conditional view uses the full cell width. Other views cap it at a densified
            // 190, so a 300-wide cell gives min(300, Densify(190)).
            double popupWidth = isConditionalView ? cell.CurrentWidth : Math.Min(cell.CurrentWidth, NativeUIUtility.Utility().Densify(190));
            string cmdId = CPPopupManager.ShowContentPopup(cell.Button, cell, _bandsView, popupWidth, popupHeight, CPPopupPosition.Top, null, null);
            // BandConfigClosed is triggered by the popup closing, rather than by each individual
            // edit inside the popup.
            CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(cmdId, () => {
                BandConfigClosed(index);
            });
        }
        /// <summary>
        /// Color is resolved against the widget's current theme. In conditional view the icon
        /// reflects the band's shape, or no icon when the shape is None, and other views always
        /// show a filled circle.
        /// </summary>
        private void SetupBandValue(RPEditorSettingsInfo info, int bandIndex) {
            BandBase band = Settings.GaugeBands[bandIndex];
            info.DisplayColor = VisualizationHelper.ResolveBandColor(band.Color, DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId));
            if (Settings.ViewType == DashboardGaugeViewType.Conditional) {
                if (band.Shape == DashboardShapeType.None) {
                    info.SelectionIcon = null;
                } else {
                    info.SelectionIcon = VisualizationHelper.ResolveConditionalFormattingShape(band.Shape);
                }
            } else {
                info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
            }
            // Band zero shows its own threshold, band one shows no number, and band two shows band
            // one's threshold and type. This matches the "<" label on the lowest band.
            if (bandIndex == (int)GaugeBandIndex.Zero) {
                info.DisplayBool = (band.Type == DashboardBandType.Percent);
                info.DisplayNumeric = band.Value;
            } else if (bandIndex == (int)GaugeBandIndex.One) {
                info.DisplayNumeric = null;
            } else if (bandIndex == (int)GaugeBandIndex.Two) {
                band = Settings.GaugeBands[(int)GaugeBandIndex.One];
                info.DisplayBool = (band.Type == DashboardBandType.Percent);
                info.DisplayNumeric = band.Value;
            }
        }
        /// <summary>
        /// An empty number notifies with false and changes nothing. A non-empty number is checked
        /// against the neighbouring threshold, with band one's value as the minimum and band zero's
        /// as the maximum. It is written only when it is valid and different from the current
        /// value.
        /// </summary>
        private void BandValueChanged(RPEditorSettingsInfo info, int bandIndex) {
            BandBase bandZero = Settings.GaugeBands[0];
            BandBase bandOne = Settings.GaugeBands[1];
            if (NativeDataLayerUtility.IsNull(info.DisplayNumeric)) {
                NotifySettingsUpdated(false);
                return;
            }
            if (bandIndex == (int)GaugeBandIndex.Zero) {
                if (!ValidateMinAndMax(bandOne.Value, info.DisplayNumeric)) {
                    return;
                }
                if(RPEditorSettingsInfo.AreValuesEqual(bandZero.Value, info.DisplayNumeric)) {
                    return;
                }
                bandZero.Value = info.DisplayNumeric;
            } else if (bandIndex == (int)GaugeBandIndex.One) {
                if (!ValidateMinAndMax(info.DisplayNumeric, bandZero.Value)) {
                    return;
                }
                if (RPEditorSettingsInfo.AreValuesEqual(bandOne.Value, info.DisplayNumeric)) {
                    return;
                }
                bandOne.Value = info.DisplayNumeric;
            }
            NotifySettingsUpdated(true);
        }
        /// <summary>
        /// Only color and shape are compared with the snapshot, so the notification fires only when
        /// one of those two changed while the popup was open.
        /// </summary>
        private void BandConfigClosed(int bandIndex) {
            bool changed = false;
            GaugeBand band = Settings.GaugeBands[bandIndex];
            if (band.Color != _preEditBand.Color) {
                changed = true;
            }
            if (band.Shape != _preEditBand.Shape) {
                changed = true;
            }
            if (changed) {
                NotifySettingsUpdated(true);
            }
        }
    }
}
