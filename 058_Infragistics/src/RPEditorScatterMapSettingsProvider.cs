/*
 * Builds the scatter map's style, conditional formatting and background rows for the settings
 * editor and writes each row's edits back to the settings object. ResolveSettingsList first
 * derives a colorization kind from the data spec and the saved mode, and that kind decides which
 * rows appear. Each row pairs a setup callback, which copies the current setting into the row,
 * with an action callback that writes the edit back and calls NotifySettingsUpdated. The
 * conditional formatting rows share one spec held in _cfSpec. Popup editors keep their view and a
 * pre-edit snapshot in fields until the popup closes.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
    public class RPEditorScatterMapSettingsProvider : RPEditorBaseSettingsProvider
    {
        /// <summary>
        /// Created anew each time the start color popup opens; ColorPickerValueChanged reads the
        /// chosen index from it.
        /// </summary>
        private CPColorListView _colorPicker;
        private readonly IDataClientFactory dataClientFactory;
        /// <summary>
        /// Conditional formatting spec that the band rows read and edit. ResolveSettingsList sets
        /// it before any band row callback can run, and it is kept across rebuilds so the same spec
        /// is reattached if the settings lose theirs.
        /// </summary>
        private ConditionalFormattingSpec _cfSpec;
        /// <summary>
        /// Id of the comparison popup, kept so the selection callback can close that popup by id.
        /// </summary>
        private string _optionPopupId;
        private RPEditorSettingsView _bandsView;
        /// <summary>
        /// Copy of the band taken when its color and shape picker opens; BandConfigClosed compares
        /// the band against it to tell whether anything changed.
        /// </summary>
        private ConditionalFormattingBand _preEditBand;

        /// <summary>
        /// The factory is only passed on to the bands view that ShowColorShapePicker creates.
        /// </summary>
        public RPEditorScatterMapSettingsProvider(IDataClientFactory dataClientFactory, CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings) : base(parentView, vizSpec, settings)
        {
            this.dataClientFactory = dataClientFactory;
        }

        public override CPList ResolveSettingsList()
        {
            CPList lst = base.ResolveSettingsList();

            // Color by value with a non-empty MapColor gives conditional formatting or range of
            // values, depending on the saved mode. Otherwise a category field gives category
            // grouping. Anything else stays Single, including color by value with no MapColor
            // entries.
            ScatterMapVisualizationDataSpec dataSpec = (ScatterMapVisualizationDataSpec)_vizSpec;
            MapColorizationType colorizationType = MapColorizationType.Single;
            if (dataSpec.IsColorByValue)
            {
                if (dataSpec.MapColor != null && dataSpec.MapColor.Count > 0)
                {
                    if (this.Settings.ColorizationMode == DashboardScatterMapColorizationModeType.ConditionalFormatting)
                        colorizationType = MapColorizationType.ConditionalFormatting;
                    else
                        colorizationType = MapColorizationType.RangeOfValues;
                }
            }
            else if (dataSpec.MapColorCategory != null)
            {
                colorizationType = MapColorizationType.CategoryGrouping;
            }

            string styleString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style);
            // The legend row appears when there is a radius field, or when colors vary and the
            // saved mode is not None; for example, category grouping with mode None and no radius
            // shows no legend.
            if (dataSpec.Radius != null || (colorizationType != MapColorizationType.Single && Settings.ColorizationMode != DashboardScatterMapColorizationModeType.None))
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowLegend, styleString, RPEditorSettingsDisplayValueType.Bool,
                    (i) => LegendValueChanged((RPEditorSettingsInfo)i),
                    (i) => SetupShowLegend((RPEditorSettingsInfo)i)
                ));
            }
            if (colorizationType == MapColorizationType.RangeOfValues || colorizationType == MapColorizationType.ConditionalFormatting)
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ColorAs, styleString, RPEditorSettingsDisplayValueType.String, (c) => ShowColorizationList((RPEditorSettingsBaseCell)c), (i) => SetupColorization((RPEditorSettingsInfo)i)));
            }
            // Start color applies to single, range and category colorization; under conditional
            // formatting the colors come from the bands instead.
            if (colorizationType != MapColorizationType.ConditionalFormatting)
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.StartColor, styleString, RPEditorSettingsDisplayValueType.String, (i) =>
                {
                    DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
                    RPEditorSettingsStringCell cell = (RPEditorSettingsStringCell)i;
                    _colorPicker = new CPColorListView(ContextId, theme.ChartColors, delegate { ColorPickerValueChanged(); });
                    _colorPicker.IsFocusable = true;
                    // The saved index is wrapped into the theme palette, so index 7 with five
                    // chart colors selects color 2.
                    _colorPicker.SetColorAtIndex(Settings.GetResolvedColorIndex() % theme.ChartColors.Length);
                    _colorPicker.NumberOfColumns = 5;
                    _colorPicker.SidePadding = CurrentTheme.Padding20;

                    double width = _colorPicker.CalculateWidth(5);
                    double height = _colorPicker.CalculateHeight(width);

                    CPPopupManager.ShowContentPopup(cell.Button, cell.Button, _colorPicker, width, height, CPPopupPosition.Right, null, null);
                }, (i) => SetupColor((RPEditorSettingsInfo)i)));
            }
            if (colorizationType == MapColorizationType.CategoryGrouping)
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UseDifferentMarkers, styleString, RPEditorSettingsDisplayValueType.Bool, (i) => UseDifferentMarkersChanged((RPEditorSettingsInfo)i), (i) => SetupUseDifferentMarkers((RPEditorSettingsInfo)i)));
            }
            if (colorizationType == MapColorizationType.ConditionalFormatting)
            {
                // The band rows below index _cfSpec.Bands directly, so the spec must exist before
                // the list is returned. A spec built on an earlier call is reused rather than
                // recreated.
                if (this.Settings.ConditionalFormatting == null)
                {
                    if (_cfSpec == null)
                    {
                        _cfSpec = ScatterMapVisualization.CreateCFSpec();
                    }
                    this.Settings.ConditionalFormatting = _cfSpec;
                }
                else
                {
                    _cfSpec = this.Settings.ConditionalFormatting;
                }

                string cfString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting);
                lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ComparisonType, cfString, RPEditorSettingsDisplayValueType.String, (c) => ShowComparisonList((RPEditorSettingsBaseCell)c), (i) => this.SetupComparison((RPEditorSettingsInfo)i)));

                string whenValueIsParam = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueIsParam);
                // Three band rows share two thresholds. Row 0 edits band 0's value, row 1 only
                // shows the range between the two, and row 2 shows band 2's color but edits band
                // 1's value, because its change callback passes index 1.
                lst.Add(RPEditorSettingsInfo.CreateBandProperty(whenValueIsParam, new CPList { new InteractionTrigger("≥ ", null) }, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band, (c) => ShowColorShapePicker((RPEditorSettingsBaseCell)c, 0), (i) => SetupBandValue((RPEditorSettingsInfo)i, 0), (o) => BandValueChanged((RPEditorSettingsInfo)o, 0)));

                var whenValueAndIsParam = whenValueIsParam + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueAndParam);
                // No change callback here: the middle band's bounds come from the other two rows.
                lst.Add(RPEditorSettingsInfo.CreateBandProperty(whenValueAndIsParam, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band, (c) => ShowColorShapePicker((RPEditorSettingsBaseCell)c, 1), (i) => SetupBandValue((RPEditorSettingsInfo)i, 1), null));

                lst.Add(RPEditorSettingsInfo.CreateBandProperty(whenValueIsParam, new CPList { new InteractionTrigger("< ", null) }, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band, (c) => ShowColorShapePicker((RPEditorSettingsBaseCell)c, 2), (i) => SetupBandValue((RPEditorSettingsInfo)i, 2), (o) => BandValueChanged((RPEditorSettingsInfo)o, 1)));
            }
            string backgroundString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Background);
            // The tile provider message row is added only when image tiles are on and the widget
            // can configure a provider.
            if (this.Settings.ShowTileSource && this.WidgetProxy.WidgetDelegate.CanConfigureTileProvider())
            {
                lst.Add(RPEditorSettingsInfo.CreateProperty("", backgroundString, RPEditorSettingsDisplayValueType.Message, (i)=> TileProviderWarningClicked((RPEditorSettingsBaseCell)i), (i) => SetupTileProviderWarning((RPEditorSettingsInfo)i)));
            }
            lst.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.UseImageTiles, backgroundString, RPEditorSettingsDisplayValueType.Bool, (i) => ShowTileSourceValueChanged((RPEditorSettingsInfo)i), (i) => SetupShowTileSource((RPEditorSettingsInfo)i)));
            var zm = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.WhenZoomLevelIs, backgroundString, RPEditorSettingsDisplayValueType.IntSlider, (c) => ShowAtZoomLevelSliderChanged((RPEditorSettingsSliderCell)c), (i) => SetupShowAtZoomLevelSlider((RPEditorSettingsInfo)i));
            // The zoom slider stays in the list but is disabled while image tiles are off.
            zm.IsDisabled = !Settings.ShowTileSource;
            lst.Add(zm);
            return lst;
        }

        public ScatterMapVisualizationSettings Settings
        {
            get
            {
                // Every member reads the settings through this cast, so the provider must be built
                // with scatter map settings or each access throws InvalidCastException.
                return (ScatterMapVisualizationSettings)this._settings;
            }
        }

        #region Legend

        private void SetupShowLegend(RPEditorSettingsInfo info)
        {
            info.DisplayBool = this.Settings.ShowLegends;
        }

        private void LegendValueChanged(RPEditorSettingsInfo info)
        {
            this.Settings.ShowLegends = info.DisplayBool;
            this.NotifySettingsUpdated(false);
        }

        #endregion

        #region Color

        private void SetupColor(RPEditorSettingsInfo info)
        {
            DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
            var settings = Settings;
            // Uses the same wrap as the picker, resolved index modulo palette length, so the row's
            // circle icon shows the color the map uses.
            int colorIndex = settings.GetResolvedColorIndex() % theme.ChartColors.Length;
            info.ColorIndex = colorIndex;
            info.Colors = theme.ChartColors;
            info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
            info.SelectionIconColor = info.Colors[colorIndex];
            info.SelectionIconOutlineOnly = false;
        }

        private void ColorPickerValueChanged()
        {
            // Closing the top-most popup dismisses the color picker before listeners are notified.
            this.Settings.ColorIndex = this._colorPicker.GetColorIndex();
            CPPopupManager.Manager(ContextId).CloseTopMostPopup(true);
            NotifySettingsUpdated(false);
        }

        #endregion

        #region Colorization

        private void SetupColorization(RPEditorSettingsInfo info)
        {
            info.DisplayString = this.GetLocalizedColorizationType(Settings.ColorizationMode);
        }

        /// <summary>
        /// Offers three modes with the current one marked. Each item carries the mode's serialized
        /// string, which ColorizationTypeSelected parses back.
        /// </summary>
        private void ShowColorizationList(RPEditorSettingsBaseCell cell)
        {
            var options = new CPList();
            var mode = Settings.ColorizationMode;
            options.Add(CreateItemForColorizationType(DashboardScatterMapColorizationModeType.None, mode == DashboardScatterMapColorizationModeType.None, cell.CurrentHeight));
            options.Add(CreateItemForColorizationType(DashboardScatterMapColorizationModeType.RangeOfValues, mode == DashboardScatterMapColorizationModeType.RangeOfValues, cell.CurrentHeight));
            options.Add(CreateItemForColorizationType(DashboardScatterMapColorizationModeType.ConditionalFormatting, mode == DashboardScatterMapColorizationModeType.ConditionalFormatting, cell.CurrentHeight));
            cell.ShowCellPopup(options);
        }

        private CPPopupListItem CreateItemForColorizationType(DashboardScatterMapColorizationModeType type, bool isSelected, double height)
        {
            return new CPPopupListItem(ContextId, null, 0,
                this.GetLocalizedColorizationType(type),
                isSelected,
                DashboardEnumSerialization.WriteScatterMapColorizationModeType(type),
                height
                , new CancellableObjectBlock(o =>
                {
                    this.ColorizationTypeSelected((string)o);
                    return true;
                }));
        }

        private void ColorizationTypeSelected(string val)
        {
            // Changing the mode can change the derived colorization kind, and with it the rows
            // ResolveSettingsList produces.
            Settings.ColorizationMode = DashboardEnumDeserialization.ReadScatterMapColorizationModeType(val);
            this.NotifySettingsUpdated(true);
        }

        private string GetLocalizedColorizationType(DashboardScatterMapColorizationModeType colorizationType)
        {
            switch (colorizationType)
            {
                case DashboardScatterMapColorizationModeType.RangeOfValues:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RangeOfValues);
                // None is labelled as single color; any mode not listed here gets an empty label.
                case DashboardScatterMapColorizationModeType.None:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SingleColor);
                case DashboardScatterMapColorizationModeType.ConditionalFormatting:
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting);
                default:
                    return "";

            }

        }
        #endregion

        #region Conditional Formatting

        private void SetupComparison(RPEditorSettingsInfo info)
        {
            // Only band 0's type is shown, because ComparisonSelected keeps bands 0 and 1 on the
            // same type.
            var first = _cfSpec.Bands[0];
            info.DisplayString = VisualizationHelper.GetDashboardBandTypeString(first.Type);
        }

        private void ShowComparisonList(RPEditorSettingsBaseCell cell)
        {
            var first = _cfSpec.Bands[0];
            var options = new CPList();
            var blok = new CancellableObjectBlock(o =>
            {
                this.ComparisonSelected((string)o);
                // The popup is closed explicitly by the id saved when it was shown.
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            });
            options.Add(new CPPopupListItem(ContextId, null, 0, VisualizationHelper.GetDashboardBandTypeString(DashboardBandType.GreaterThanOrEqual), first.Type == DashboardBandType.GreaterThanOrEqual, DashboardEnumSerialization.WriteBandType(DashboardBandType.GreaterThanOrEqual), cell.CurrentHeight, blok));
            options.Add(new CPPopupListItem(ContextId, null, 0, VisualizationHelper.GetDashboardBandTypeString(DashboardBandType.Between), first.Type == DashboardBandType.Between, DashboardEnumSerialization.WriteBandType(DashboardBandType.Between), cell.CurrentHeight, blok));
            this._optionPopupId = cell.ShowCellPopup(options);
        }

        void ComparisonSelected(string val)
        {
            var type = DashboardEnumDeserialization.ReadBandType(val);
            var first = _cfSpec.Bands[0];
            var second = _cfSpec.Bands[1];
            // Both thresholds take the chosen comparison so the two edited bands never disagree;
            // band 2 keeps its type.
            first.Type = type;
            second.Type = type;
            NotifySettingsUpdated(true);
        }

        #endregion

        #region Range values

        private void ShowColorShapePicker(RPEditorSettingsBaseCell cell, int index)
        {
            // The bands view edits the live band in place, so a clone is taken first to detect
            // changes when the popup closes.
            _preEditBand = (ConditionalFormattingBand)_cfSpec.Bands[index].Clone();
            _bandsView = new RPEditorBandsView(dataClientFactory, ContextId, null, null, _cfSpec.Bands[index], DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId), false);
            double height = _bandsView.GetContentHeight();
            // Popup width is the cell's width, capped at 190 density-scaled units.
            double width = Math.Min(cell.CurrentWidth, NativeUIUtility.Utility().Densify(190));
            string id = CPPopupManager.ShowContentPopup(cell.PopupRelativeView, cell, _bandsView, width, height, CPPopupPosition.Left, null, null);
            // Nothing is notified while editing; BandConfigClosed decides when the popup closes.
            CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(id, delegate
            {
                BandConfigClosed(index);
            });
        }

        private void SetupBandValue(RPEditorSettingsInfo info, int bandIndex)
        {
            var band = _cfSpec.Bands[bandIndex];
            info.DisplayColor = VisualizationHelper.ResolveBandColor(band.Color, DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId));
            info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
            if (bandIndex == 0)
            {
                // DisplayBool reflects whether the comparison is greater-than-or-equal.
                info.DisplayBool = band.Type == DashboardBandType.GreaterThanOrEqual;
                info.DisplayNumeric = band.Value;
            }
            else if (bandIndex == 1)
            {
                var first = _cfSpec.Bands[0];
                CPList triggers = new CPList();
                // The middle row lists its bounds as text: band 1's value after the
                // greater-or-equal sign as the lower bound, and band 0's value after the less-than
                // sign as the upper bound.
                triggers.Add(new InteractionTrigger("≥ " + VisualizationHelper.GetBandValueString(band), null));
                triggers.Add(new InteractionTrigger("< " + VisualizationHelper.GetBandValueString(first), null));
                info.DisplayTriggers = triggers;
                info.DisplayNumeric = null;
            }
            else if (bandIndex == 2)
            {
                // Row 2 keeps band 2's color from above but shows band 1's comparison and value,
                // since the lower threshold is stored on band 1.
                band = _cfSpec.Bands[1];
                info.DisplayBool = band.Type == DashboardBandType.GreaterThanOrEqual;
                info.DisplayNumeric = band.Value;
            }
        }

        private void BandValueChanged(RPEditorSettingsInfo info, int bandIndex)
        {
            var first = _cfSpec.Bands[0];
            var second = _cfSpec.Bands[1];
            // A cleared value leaves both bands unchanged but still notifies with true.
            if (NativeDataLayerUtility.IsNull(info.DisplayNumeric))
            {
                this.NotifySettingsUpdated(true);
                return;
            }

            if (bandIndex == 0)
            {
                // In both branches ValidateMinAndMax receives band 1's value first and band 0's
                // value second. A rejected pair, or a value equal to the stored one, returns
                // without notifying.
                if (!ValidateMinAndMax(second.Value, info.DisplayNumeric))
                    return;
                if (RPEditorSettingsInfo.AreValuesEqual(first.Value, info.DisplayNumeric))
                    return;
                first.Value = info.DisplayNumeric;
            }
            else if (bandIndex == 1)
            {
                if (!ValidateMinAndMax(info.DisplayNumeric, first.Value))
                    return;
                if (RPEditorSettingsInfo.AreValuesEqual(second.Value, info.DisplayNumeric))
                    return;
                second.Value = info.DisplayNumeric;
            }
            this.NotifySettingsUpdated(true);
        }

        private void BandConfigClosed(int bandIndex)
        {
            bool hasChanged = false;
            var config = _cfSpec.Bands[bandIndex];
            // Only color and shape are compared with the snapshot; if neither differs, nothing is
            // notified.
            if (config.Color != this._preEditBand.Color)
                hasChanged = true;
            if (config.Shape != this._preEditBand.Shape)
                hasChanged = true;

            if (hasChanged)
            {
                this.NotifySettingsUpdated(true);
            }
        }
        #endregion

        #region Markers

        private void SetupUseDifferentMarkers(RPEditorSettingsInfo info)
        {
            info.DisplayBool = this.Settings.UseDifferentMarkers;
        }

        private void UseDifferentMarkersChanged(RPEditorSettingsInfo info)
        {
            this.Settings.UseDifferentMarkers = info.DisplayBool;
            this.NotifySettingsUpdated(true);
        }

        #endregion

        #region Background

        private void SetupShowTileSource(RPEditorSettingsInfo info)
        {
            info.DisplayBool = this.Settings.ShowTileSource;
        }

        private void ShowTileSourceValueChanged(RPEditorSettingsInfo info)
        {
            this.Settings.ShowTileSource = info.DisplayBool;
            this.NotifySettingsUpdated(true);
        }

        private void SetupShowAtZoomLevelSlider(RPEditorSettingsInfo info)
        {
            // The slider limits the zoom threshold to 0 through 10.
            info.MinValue = 0;
            info.MaxValue = 10;
            info.DisplayNumeric = this.Settings.ZoomThreshold;
        }

        private void ShowAtZoomLevelSliderChanged(RPEditorSettingsSliderCell cell)
        {
            // Slider values are rounded to whole levels, so 3.6 becomes 4. A notification is sent
            // only when the rounded level differs from the saved one.
            int newVal = (int)Math.Round(NativeDataLayerUtility.UnwrapDouble(((RPEditorSettingsInfo)cell.Data).DisplayNumeric));
            if (this.Settings.ZoomThreshold != newVal)
            {
                this.Settings.ZoomThreshold = newVal;
                this.NotifySettingsUpdated(false);
            }
        }

        private void SetupTileProviderWarning(RPEditorSettingsInfo info)
        {
            info.DisplayString = this.WidgetProxy.WidgetDelegate.GetTileProviderConfigurationMessage();
            // Without a configured provider the row takes the theme's info background and
            // foreground colors. Otherwise it uses the normal item background and keeps its
            // default text color.
            if (!this.WidgetProxy.WidgetDelegate.IsTileProviderConfigured())
            {
                info.BackgroundColor = ((CPThemeColor)CurrentTheme.InfoBackgroundColor).Color;
                info.TextColor = CurrentTheme.InfoBackgroundColor.Foreground.Color;
            }
            else
            {
                info.BackgroundColor = CurrentTheme.ItemBackgroundColor.Color;
            }

            info.DisplaySubString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ClickToConfigure);
        }

        private void TileProviderWarningClicked(RPEditorSettingsBaseCell cell)
        {
            // Settings are refreshed from the completion callback after configuration finishes,
            // not on the click itself.
            this.WidgetProxy.WidgetDelegate.ConfigureTileProvider(cell, CPPopupPosition.Bottom, delegate
            {
                this.NotifySettingsUpdated(true);
            });
        }

        #endregion
    }
}
