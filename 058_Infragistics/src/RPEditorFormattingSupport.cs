namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer;
    using System;

    /// <summary>
    /// Represents the logic behind the formatting section found in the column and measure editor <br />
    /// Supports <seealso cref="BaseColumnSpec"/> which are default, date dependent and numeric
    /// </summary>
    public class RPEditorFormattingSupport
    {
        private string _optionPopupId; 
        private BaseColumnSpec _field;
        private DashboardDataType _dataType;
        private DateFormattingSpec _dateSpec;
        private NumberFormattingSpec _numberSpec; 
        private bool _isXmla;
        private RPEditorSettingsInfo _currencySymbolInfo;
        private FormattingDefaultSettingsBase _defaultSettings;
        private bool _updateDefaultSettings;
        private DateTime _referenceDate;
        private ExecutionBoolBlock _updatedBlock;
        private DoubleStringBlock _updatedFormatTypeBlock;
        private string _contextId;

        /// <summary>
        /// Initializes a new instance of the <see cref="RPEditorFormattingSupport"/> class.
        /// </summary>
        /// <param name="contextId">The context id of the object that initial this class.</param>
        /// <param name="field">The field for which formatting we should handle</param>
        /// <param name="isXmla">If we are strictly concerned about formatting for xmla blocks</param>
        /// <param name="dateSpec">The date spec for the of the field</param>
        /// <param name="numberSpec">The number spec for the field</param>
        /// <param name="defaultSettings">The specific settings that are used for determining bounds for formatting options</param>
        /// <param name="updateDefaultSettings">When set to <c>true</c> the default settings will also be updated for future use, if set to <c>false</c> only the field spec will default settings will not be updated</param>
        /// <param name="updatedBlock">The block called when a property has been set. Accepts a boolean as to whether to reload data or not</param>
        /// <param name="updatedFormatTypeBlock">The block called when the format type has been set. It supplies the original format type and the new one.</param>
        public RPEditorFormattingSupport(string contextId, BaseColumnSpec field, bool isXmla, DateFormattingSpec dateSpec, NumberFormattingSpec numberSpec, 
            FormattingDefaultSettingsBase defaultSettings, bool updateDefaultSettings, ExecutionBoolBlock updatedBlock, DoubleStringBlock updatedFormatTypeBlock)
        {
            _contextId = contextId;
            _field = field;
            _isXmla = isXmla; 
            _dataType = field.Type;
            _dateSpec = dateSpec; 
            _numberSpec = numberSpec;
            _defaultSettings = defaultSettings;
            _updateDefaultSettings = updateDefaultSettings; 
            _updatedBlock = updatedBlock;
            _updatedFormatTypeBlock = updatedFormatTypeBlock;

            int year = NativeDataLayerUtility.GetYear(DateTime.Now);
            // The sample date is fixed on the 20th of September at 13:35 UTC in the current year,
            // so every format preview renders the same instant. Day 20 is above 12, so day and
            // month can't be confused, and 13:35 shows whether a format uses a 12 or 24 hour
            // clock.
            _referenceDate = NativeDateUtility.CreateUtcDateForMonth(9, 20, year, 13, 35);  
        }

        /// <summary>
        /// Gets the context id.
        /// </summary>
        /// <value>
        /// The context id used for references of the value.
        /// </value>
        public string ContextId
        {
            get { return _contextId; }
        }

        /// <summary>
        /// Gets the number spec represented by the current field
        /// </summary>
        /// <value>
        /// The number formatting spec used to support the options
        /// </value>
        private NumberFormattingSpec NumberSpec
        {
            get { return _numberSpec; }
        }

        /// <summary>
        /// Gets the date time spec represented by the current field
        /// </summary>
        /// <value>
        /// The DateFormattingSpec spec that is used to support the options
        /// </value>
        private DateFormattingSpec DateSpec
        {
            get { return _dateSpec; }
        }

        /// <summary>
        /// Gets the currency symbol information.
        /// </summary>
        /// <value>
        /// The currency symbol information. Used to support the removal of the item based on num format type being number or not
        /// </value>
        public RPEditorSettingsInfo CurrencySymbolInfo
        {
            get { return _currencySymbolInfo; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is a part of date aggregatable field editor.
        /// </summary>
        /// <value>
        ///   <c>true</c> if this instance is a part of date aggregatable field editor; otherwise, <c>false</c>.
        /// </value>
        public bool DateAggregatable { get; set; }

        /// <summary>
        /// Refreshes the grid so that new values are pushed through
        /// </summary>
        private void RefreshGrid()
        {
            // Ordinary value changes do not ask for a data reload.
            RefreshGrid(false);
        }

        /// <summary>
        /// Refreshes the grid so that new values are pushed through
        /// </summary>
        private void RefreshGrid(bool reloadData)
        {
            // The callback is optional. Without one, changes still reach the specs, but nothing is
            // redrawn.
            if (_updatedBlock != null)
            {
                _updatedBlock(reloadData);
            }
        }

        /// <summary>
        /// Adds the formatting support cells to the specified list 
        /// </summary>
        /// <param name="list">The items list</param>
        /// <param name="readOnly">If we are looking at this field in readonly mode</param>
        /// <param name="onlyBasicSettings">Whether to only display the basic settings or not</param> 
        /// <param name="addShowDataLabels">if set to <c>true</c> [add show data labels].</param>
        public void AddEditorItems(CPList list, bool readOnly, bool onlyBasicSettings, bool addShowDataLabels)
        {
            bool edit = !readOnly;
            // XMLA fields never get date formatting cells, even when their type is date based.
            // XMLA numbers still reach the number branch.
            if (!_isXmla && DashboardModelUtils.IsDateBasedDataType(_dataType))
            {
                // if date sets the date formatting options
                bool addSpacer = AddInheritedFormattingCell(list, onlyBasicSettings);

                // The basic view always shows the own-format cells, because the inherited cell is
                // never added there. In the full view they are hidden while formatting is
                // inherited.
                if (onlyBasicSettings || IsInheritedFormatting() == false)
                {
                    // For date fields the spacer goes between the inherited switch and the format
                    // cell, and only when the switch was added.
                    if (addSpacer)
                    {
                        // add spacer if needed
                        list.Add(RPEditorSettingsInfo.CreateProperty(null, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.Spacer, null, null));
                    }

                    list.Add(
                        RPEditorSettingsInfo.CreateProperty(edit, _dataType == DashboardDataType.Time
                                ? EMLocalizationKeys.TimeFormat
                                : EMLocalizationKeys.DateFormat, 
                                EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String,
                            new ObjectBlock(delegate(object i) { this.ShowDateFormatList((RPEditorSettingsBaseCell)i); }),
                            new ObjectBlock(delegate(object i) { this.SetupDateFormat((RPEditorSettingsInfo)i); })));
                }
            }
            else if (_dataType == DashboardDataType.Number)
            {
                bool addSpacer = AddInheritedFormattingCell(list, onlyBasicSettings);
                if (onlyBasicSettings || IsInheritedFormatting() == false)
                {
                    // if number sets the types list downward
                    list.Add(
                      RPEditorSettingsInfo.CreateProperty(edit, EMLocalizationKeys.Type, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String,
                          new ObjectBlock(delegate(object i) { this.ShowFormatTypePicker((RPEditorSettingsBaseCell)i); }),
                          new ObjectBlock(delegate(object i) { this.SetFormatType((RPEditorSettingsInfo)i); })));

                    // The currency symbol cell exists only while the format type is Currency. A
                    // type change has to rebuild the list for it to appear or disappear, and
                    // _currencySymbolInfo keeps the last cell built.
                    if (NumberSpec.FormatType == DashboardNumberFormattingType.Currency)
                    {
                        _currencySymbolInfo = RPEditorSettingsInfo.CreateProperty(edit, EMLocalizationKeys.CurrencySymbol, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String,
                            new ObjectBlock(delegate(object i) { this.ShowCurrencySymbolPicker((RPEditorSettingsBaseCell)i); }),
                            new ObjectBlock(delegate(object i) { this.SetCurrencySymbol((RPEditorSettingsInfo)i); }));

                        list.Add(_currencySymbolInfo);
                    }

                    list.Add(
                        RPEditorSettingsInfo.CreateProperty(edit, EMLocalizationKeys.FractionDigits, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String,
                            new ObjectBlock(delegate(object i) { this.ShowFractionDigitsPicker((RPEditorSettingsBaseCell)i); }),
                            new ObjectBlock(delegate(object i) { this.SetFractionDigits((RPEditorSettingsInfo)i); })));

                    list.Add(
                        RPEditorSettingsInfo.CreateProperty(edit, EMLocalizationKeys.ThousandsSeparator, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.Bool,
                            new ObjectBlock(delegate(object i) { this.UpdateThousandsSeparator((RPEditorSettingsInfo)i); }),
                            new ObjectBlock(delegate(object i) { this.SetThousandsSeparator((RPEditorSettingsInfo)i); })));
                }

                // add spacer if needed
                if (addSpacer)
                {
                    list.Add(RPEditorSettingsInfo.CreateProperty(null, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.Spacer, null, null));
                }

                // Negative style, large-number abbreviation and data labels appear only in the
                // full view, and they remain visible while formatting is inherited.
                if (!onlyBasicSettings)
                {
                    list.Add(
                        RPEditorSettingsInfo.CreateProperty(edit, EMLocalizationKeys.NegativeNumbers, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String,
                            new ObjectBlock(delegate(object i) { this.ShowNegativeNumberPicker((RPEditorSettingsBaseCell)i); }),
                            new ObjectBlock(delegate(object i) { this.SetNegativeNumbers((RPEditorSettingsInfo)i); })));

                    RPEditorSettingsInfo largeNumberInfo = RPEditorSettingsInfo.CreateProperty(
                            edit,
                            EMLocalizationKeys.LargeNumberFormatting,
                            EMLocalizationKeys.Formatting,
                            RPEditorSettingsDisplayValueType.String,
                        new ObjectBlock(delegate(object i) { this.ShowLargeNumber((RPEditorSettingsBaseCell)i); }),
                        new ObjectBlock(delegate(object i) { this.SetLargeNumber((RPEditorSettingsInfo)i); }));

                    largeNumberInfo.DisplaySubNameLocalizationKey = EMLocalizationKeys.LargeNumberFormattingSub; 

                    list.Add(largeNumberInfo);

                    if (addShowDataLabels)
                    {
                        // This overload takes an already localized title instead of an edit flag,
                        // so the data label switch does not follow readOnly.
                        list.Add(
                            RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowDataLabels), EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.Bool,
                                new ObjectBlock(delegate(object i) { this.UpdateShowDataLabels((RPEditorSettingsInfo)i); }),
                                new ObjectBlock(delegate(object i) { this.SetShowDataLabels((RPEditorSettingsInfo)i); })));
                    }
                }
            }
        }

        /// <summary>
        /// Adds the inherited formatting cell.
        /// </summary>
        /// <param name="items">The items.</param>
        /// <returns>True if the cell is added. False if the cell is hidden.</returns>
        private bool AddInheritedFormattingCell(CPList items, bool onlyBasicSettings)
        {

            FormattingSpec metadataFormatting = _field.MetadataFormatting;
            // No inherited cell is added when there is no metadata to inherit, in the basic view,
            // or for date aggregation editors. The false result also tells the caller not to add
            // the trailing spacer.
            if (metadataFormatting == null || onlyBasicSettings || DateAggregatable)
            {
                return false;
            }

            RPEditorSettingsInfo editFormat = RPEditorSettingsInfo.CreateProperty(
                metadataFormatting is NumberFormattingSpec ? NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteNumberFormattingType((((NumberFormattingSpec)metadataFormatting).FormatType))) : ((DateFormattingSpec)metadataFormatting).DateFormat,
                EMLocalizationKeys.Formatting,
                RPEditorSettingsDisplayValueType.ExtendedSwitch,
                new ObjectBlock(delegate(object o) { this.UpdateInheritedFormatting((RPEditorSettingsInfo)o); }),
                new ObjectBlock(delegate(object o) { this.SetupInheritedFormattingCell((RPEditorSettingsInfo)o); }));
            items.Add(editFormat);
            return true;
        }

        /// <summary>
        /// Sets up the inherited formatting cell.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetupInheritedFormattingCell(RPEditorSettingsInfo info)
        {
            // The switch reads "on" when overriding, so DisplayBool is the inverse of inheriting.
            // The same value disables the text view, so the inherited summary is greyed out while
            // overrides are active.
            info.DisplayBool = IsInheritedFormatting() == false;
            FormattingSpec metadataFormatting = _field.MetadataFormatting;

            string example;

            if (metadataFormatting is NumberFormattingSpec)
            {
                // The preview formats 1234.56 with the metadata spec; for example, two decimal
                // places with a separator might read "1,234.56".
                example = BaseVisualization.GetFormattedNumberValue(1234.56, (NumberFormattingSpec)metadataFormatting);
            }
            else
            {
                example = GetStringForUTCDate(_referenceDate, ((DateFormattingSpec)metadataFormatting).DateFormat);
            }

            // The localized template holds a "%@" placeholder that is replaced with the example
            // value.
            info.DisplaySubString = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RevealMetadataExampleFormattedValue), "%@", example);
            info.TitleIcon = RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(ContextId, _dataType, metadataFormatting);
            info.DisableTextView = info.DisplayBool;
            info.DisplayStringValue = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RevealMetadataOverrideFormatting);
        }

        /// <summary>
        /// Updates the inherited formatting.
        /// </summary>
        /// <param name="info">The info.</param>
        private void UpdateInheritedFormatting(RPEditorSettingsInfo info)
        {
            FormattingSpec activeFormatSpec = ResolveFormattingSpec();

            // DisplayBool true means the user turned override on. The flag only marks the spec as
            // overriding and keeps its current values.
            if (info.DisplayBool)
            {
                // use inherited formatting
                activeFormatSpec.OverrideDefaultSettings = true;
            }
            else
            {
                // use override settings
                activeFormatSpec.OverrideDefaultSettings = false;
                // Turning override off merges the metadata formatting back into the active spec,
                // so the field's own values match what is inherited.
                DashboardModelUtils.MergeFormattingSpecs(activeFormatSpec,_field.MetadataFormatting);
            }

            // A reload is requested, unlike the other setters, because switching between inherited
            // and own formatting changes which cells the list must contain.
            RefreshGrid(true);
        }

        /// <summary>
        /// Resolves the formatting spec based on the field type.
        /// </summary>
        /// <returns>Returns the number spec for number fields and the date spec otherwise</returns>
        private FormattingSpec ResolveFormattingSpec()
        {
            // Every non-number type resolves to the date spec, including types that are not date
            // based. Callers that reach here for such fields get the date spec as it was passed
            // in.
            return _dataType != DashboardDataType.Number ? (FormattingSpec)DateSpec : NumberSpec;
        }

        /// <summary>
        /// Determines whether we are using the metadata formatting.
        /// </summary>
        /// <returns>
        ///   <c>true</c> if we are using the metadata formatting and no overrides are present; otherwise, <c>false</c>.
        /// </returns>
        private bool IsInheritedFormatting()
        {
            // Inherited formatting applies only when the field has metadata formatting, the editor
            // is not a date aggregation editor, and the active spec has not been switched to
            // override. If any of these fails, the full set of own settings is shown.
            return DateAggregatable == false && _field.MetadataFormatting != null && ResolveFormattingSpec().OverrideDefaultSettings == false;
        }

        /// <summary>
        /// Gets the string for th given date using the given format.
        /// </summary>
        /// <param name="date">The date for this should be formated. This value is considered a UTC DateTime</param>
        /// <param name="format">The expected format for this DateTime</param>
        /// <returns>
        /// The string value of this field
        /// </returns>
        public static string GetStringForUTCDate(DateTime date, string format)
        {
            // Special tokens in the format are resolved against the date first; the result is then
            // rendered as UTC.
            format = DashboardModelUtils.ProcessSpecialDateFormatting(format, date);
            return DateUtility.GetStringForUTCDate(date, format);
        }

        /// <summary>
        /// Sets the date format used by this object
        /// </summary>
        /// <param name="info">The info object representing this cell</param>
        private void SetupDateFormat(RPEditorSettingsInfo info)
        {
            info.DisplayString = GetStringForUTCDate(_referenceDate, DateSpec.DateFormat);
        }

        /// <summary>
        /// Shows the date format popover
        /// </summary> 
        /// <param name="cell">The cell which initiated this show call</param>
        private void ShowDateFormatList(RPEditorSettingsBaseCell cell)
        { 
            CPList items = new CPList();
            CPList formats = GetDateFormats();
            for (int j = 0; j < formats.Count; ++j)
            {
                string format = (string)formats[j];
                // Matching against the current format is an exact, case-sensitive string
                // comparison. A spec format that is not in the list leaves no item selected.
                items.Add(CreateItemForDateFormatType(format, format.Equals(DateSpec.DateFormat), cell.CurrentHeight, _dataType));
            }
            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Create a popover list item for the given inputs
        /// </summary>
        /// <param name="format">The format type being displayed</param>
        /// <param name="isSelected">If the item is selected or not</param> 
        /// <param name="height">The height of the cell</param>
        /// <param name="dataType">What the data type of the field is</param>
        /// <returns>A CPPopupListItem that can be added to a popup view</returns>
        private CPPopupListItem CreateItemForDateFormatType(string format, bool isSelected, double height, DashboardDataType dataType)
        {
            return new CPPopupListItem(ContextId, null, 0, GetStringForUTCDate(_referenceDate, format), isSelected, format, height, delegate(object o)
            {
                // The data type is captured when the item is created and passed on, so the
                // defaults are keyed by the type at creation time.
                DateFormatSelected((string)o, dataType);
                // The popup id stored by the most recent show call is the one closed. Opening
                // another picker replaces it.
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                // Returning false from the item block follows the same convention as every other
                // picker here.
                return false;
            });
        }

        /// <summary>
        /// Called when a date format type has been selected and processes the results
        /// </summary> 
        /// <param name="val">The given date format type</param>
        private void DateFormatSelected(string val, DashboardDataType dateType)
        {
            DateSpec.DateFormat = val;
            if (_updateDefaultSettings)
            {
                // Aggregated date editors store their defaults per aggregation level, and plain
                // date editors store them per data type. Both are written only when defaults are
                // updated.
                if (DateAggregatable)
                {
                    _defaultSettings.SetDefaultDateAggregationFormat(dateType, _field.DateAggregation, val);
                }
                else
                {
                    _defaultSettings.SetDefaultDateFormat(dateType, val);
                }
            }
            RefreshGrid();
        }

        /// <summary>
        /// Sets the format type on the info.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetFormatType(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteNumberFormattingType(NumberSpec.FormatType));
        }

        /// <summary>
        /// Updates the format type.
        /// </summary>
        /// <param name="formatType">Type of the format.</param>
        private void UpdateFormatType(string formatType)
        {
            DashboardNumberFormattingType newFormat = DashboardEnumDeserialization.ReadNumberFormattingType(formatType);
            DashboardNumberFormattingType oldFormat = NumberSpec.FormatType;
            // Selecting the current type again does nothing and does not notify the listener.
            if (newFormat != oldFormat)
            {
                // The grid is not refreshed here. The format type listener, if there is one, is
                // responsible for reacting to the change, for example by rebuilding the list so
                // the currency cell appears.
                NumberSpec.FormatType = newFormat; 
                // update registered parties that are interested in changed number format spec. 
                if (_updatedFormatTypeBlock != null)
                {
                    // The old type is serialized back to its string form so that the listener
                    // receives two strings of the same kind: the old value and the picked value.
                    _updatedFormatTypeBlock(DashboardEnumSerialization.WriteNumberFormattingType(oldFormat), formatType);
                }
            }
        }

        /// <summary>
        /// The symbol for Dollar currency symbol.
        /// </summary>
        public static readonly string CURRENCY_SYMBOL_DOLLAR = "$";

        /// <summary>
        /// The symbol for Euro currency symbol.
        /// </summary>
        public static readonly string CURRENCY_SYMBOL_EURO = "€";

        /// <summary>
        /// The symbol for Pound currency symbol.
        /// </summary>
        public static readonly string CURRENCY_SYMBOL_POUND = "£";

        /// <summary>
        /// The symbol for Yen currency symbol.
        /// </summary>
        public static readonly string CURRENCY_SYMBOL_YEN = "¥";

        /// <summary>
        /// Shows the format type picker.
        /// </summary>
        /// <param name="cell">The cell.</param>
        private void ShowFormatTypePicker(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();

            // One block serves all items; the item's value object is the serialized format type
            // string.
            CancellableObjectBlock block = delegate(object o)
            {
                UpdateFormatType((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Number)),
                NumberSpec.FormatType == DashboardNumberFormattingType.Number,
                DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Number),
                cell.CurrentHeight,
                block));
            
            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Currency)),
                NumberSpec.FormatType == DashboardNumberFormattingType.Currency,
                DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Currency),
                cell.CurrentHeight,
                block));
            
            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Percentage)),
                NumberSpec.FormatType == DashboardNumberFormattingType.Percentage,
                DashboardEnumSerialization.WriteNumberFormattingType(DashboardNumberFormattingType.Percentage),
                cell.CurrentHeight,
                block));

            _optionPopupId = cell.ShowCellPopup(items);
        }


        /// <summary>
        /// Sets the currency symbol on the info.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetCurrencySymbol(RPEditorSettingsInfo info)
        {
            info.DisplayString = NumberSpec.CurrencySymbol;
        }

        /// <summary>
        /// Shows the currency symbol picker.
        /// </summary>
        /// <param name="cell">The cell.</param>
        private void ShowCurrencySymbolPicker(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();

            CancellableObjectBlock block = delegate(object o)
            {
                UpdateCurrencySymbol((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            // Selection uses exact string equality, so a symbol outside these four leaves nothing
            // selected.
            string symbol = NumberSpec.CurrencySymbol; 
            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                CURRENCY_SYMBOL_DOLLAR,
                symbol != null && symbol == CURRENCY_SYMBOL_DOLLAR,
                CURRENCY_SYMBOL_DOLLAR,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                CURRENCY_SYMBOL_EURO,
                symbol != null && symbol == CURRENCY_SYMBOL_EURO,
                CURRENCY_SYMBOL_EURO,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(
                ContextId,
                null,
                0,
                CURRENCY_SYMBOL_POUND,
                symbol != null && symbol == CURRENCY_SYMBOL_POUND,
                CURRENCY_SYMBOL_POUND,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                CURRENCY_SYMBOL_YEN, 
                symbol != null && symbol == CURRENCY_SYMBOL_YEN,
                CURRENCY_SYMBOL_YEN,
                cell.CurrentHeight,
                block));

            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Updates the currency symbol and resets the grid.
        /// </summary>
        /// <param name="symbol">The symbol.</param>
        private void UpdateCurrencySymbol(string symbol)
        {
            // The currency symbol is written to the field spec first. The saved default is then
            // updated only when defaults are being updated.
            NumberSpec.CurrencySymbol = symbol; 
            // setting this here on the default case because if the defaults are being updated you will want the default for the column type to be the single 
            // value type as well.
            if (_updateDefaultSettings)
            {
                _defaultSettings.DefaultCurrencySymbol = symbol;
            }
            RefreshGrid();
        }

        /// <summary>
        /// Sets the show data labels on the info.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetShowDataLabels(RPEditorSettingsInfo info)
        {
            info.DisplayBool = NumberSpec.ShowDataLabelsInChart;
        }

        /// <summary>
        /// Updates the show data labels.
        /// </summary>
        /// <param name="info">The info.</param>
        private void UpdateShowDataLabels(RPEditorSettingsInfo info)
        {
            // Data label visibility is stored only on the field spec, never in the defaults.
            NumberSpec.ShowDataLabelsInChart = info.DisplayBool;
            RefreshGrid();
        }

        /// <summary>
        /// Sets the fraction digits on the info.
        /// </summary>
        /// <param name="info">The info.</param> 
        private void SetFractionDigits(RPEditorSettingsInfo info)
        {
            // The current value is shown as a number even if it falls outside the 0 to 10 choices
            // offered in the picker.
            info.DisplayString = NumberSpec.DecimalDigits.ToString(); 
        }

        /// <summary>
        /// Shows the fraction digits picker.
        /// </summary>
        /// <param name="cell">The cell.</param>
        private void ShowFractionDigitsPicker(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();

            // Item values are boxed ints from 0 to 10, so the cast to int matches the items built
            // below.
            CancellableObjectBlock block = delegate(object o)
            {
                UpdateFractionDigits((int)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            items.Add(new CPPopupListItem(ContextId,
                null, 
                0,
                 0.ToString(),
                 NumberSpec.DecimalDigits == 0,
                 0,
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
               1.ToString(),
                NumberSpec.DecimalDigits == 1,
                1, 
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                2.ToString(),
                NumberSpec.DecimalDigits == 2,
                2,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                 3.ToString(),
                NumberSpec.DecimalDigits == 3,
                3,
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                 4.ToString(),
                NumberSpec.DecimalDigits == 4, 
                4,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                5.ToString(),
                NumberSpec.DecimalDigits == 5,
                5,
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(ContextId,
                null, 
                0,
                6.ToString(),
                NumberSpec.DecimalDigits == 6,
                6,
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                7.ToString(), 
                NumberSpec.DecimalDigits == 7,
                7,
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                8.ToString(),
                NumberSpec.DecimalDigits == 8,
                8, 
                cell.CurrentHeight,
                block));

            items.Add(new CPPopupListItem(ContextId,
                null, 
                0,
                 9.ToString(),
                NumberSpec.DecimalDigits == 9,
                9,
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(ContextId, 
                null, 
                0,
                 10.ToString(),
                NumberSpec.DecimalDigits == 10, 
                10,
                cell.CurrentHeight,
                block));

            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Updates the fraction digits and sets the grid to refresh.
        /// </summary>
        /// <param name="digits">The digits.</param>
        private void UpdateFractionDigits(int digits)
        {
            // Both the field and, when requested, the defaults receive the same digit count.
            NumberSpec.DecimalDigits = digits; 
            if (_updateDefaultSettings)
            {
                _defaultSettings.DefaultDecimalPlaces = digits;
            }
            RefreshGrid();
        }

        /// <summary>
        /// Sets the negative numbers on the info.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetNegativeNumbers(RPEditorSettingsInfo info)
        {
            // Only the Negative and Parenthesis types produce text. Any other value leaves the
            // previous display string in place.
            if (NumberSpec.NegativeFormat == DashboardNegativeFormatType.Negative)
            {
                info.DisplayString = "-1234.56";
                return;
            }
            else if (NumberSpec.NegativeFormat == DashboardNegativeFormatType.Parenthesis)
            {
                info.DisplayString = "(1234.56)";
            }
        }

        /// <summary>
        /// Shows the negative number picker.
        /// </summary>
        /// <param name="cell">The cell.</param>
        private void ShowNegativeNumberPicker(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();

          CancellableObjectBlock block = delegate(object o)
            {
                // The item value is the serialized negative format type, which is parsed back to
                // the enum in UpdateNegative.
                UpdateNegative((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };
            
            items.Add(new CPPopupListItem(
                ContextId,
                null, 
                0,
                "-1234.56",
                NumberSpec.NegativeFormat == DashboardNegativeFormatType.Negative,
                DashboardEnumSerialization.WriteNegativeFormatType(DashboardNegativeFormatType.Negative),
                cell.CurrentHeight, 
                block));

            items.Add(new CPPopupListItem(
                ContextId, 
                null, 
                0,
                "(1234.56)",
                NumberSpec.NegativeFormat == DashboardNegativeFormatType.Parenthesis,
                DashboardEnumSerialization.WriteNegativeFormatType(DashboardNegativeFormatType.Parenthesis),
                cell.CurrentHeight,
                block));

            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Updates the negative type.
        /// </summary>
        /// <param name="type">The type.</param>
        private void UpdateNegative(string type)
        {
            // The negative style is stored only on the field spec, never in the defaults.
            NumberSpec.NegativeFormat = DashboardEnumDeserialization.ReadNegativeFormatType(type);
            RefreshGrid();
        }

        /// <summary>
        /// Sets the thousands separator on the info.
        /// </summary>
        /// <param name="info">The info.</param>
        private void SetThousandsSeparator(RPEditorSettingsInfo info)
        {
            info.DisplayBool = NumberSpec.ShowGroupingSeparator;
        }

        /// <summary>
        /// Updates the thousands separator.
        /// </summary>
        /// <param name="info">The info.</param>
        private void UpdateThousandsSeparator(RPEditorSettingsInfo info)
        {
            // The separator flag comes directly from the switch state, which the cell has already
            // toggled.
            NumberSpec.ShowGroupingSeparator = info.DisplayBool;
            
            if (_updateDefaultSettings)
            {
                _defaultSettings.DefaultGroupingSeparator = info.DisplayBool;
            }

            RefreshGrid();
        }

        /// <summary>
        /// Shows the large number picker
        /// </summary>
        /// <param name="cell">The cell which initiated this show call</param>
        private void ShowLargeNumber(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();

            CancellableObjectBlock block = delegate(object o)
            {
                UpdateLargeNumber((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            // The picker shows these options in the order they are added: hide, auto, million,
            // thousand, billion, then trillion.
            items.Add(CreateForMKFormatItem(CPMKFormattingType.Hide, cell, block));

            items.Add(CreateForMKFormatItem(CPMKFormattingType.Auto, cell, block));

            items.Add(CreateForMKFormatItem(CPMKFormattingType.Million, cell, block));

            items.Add(CreateForMKFormatItem(CPMKFormattingType.Thousand, cell, block));

            items.Add(CreateForMKFormatItem(CPMKFormattingType.Billion, cell, block));

            items.Add(CreateForMKFormatItem(CPMKFormattingType.Trillion, cell, block));

            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Creates a CPPopupListItem from the given data
        /// </summary>
        /// <param name="type">The format type being displayed</param>
        /// <param name="cell">The cell intiating the show call</param>
        /// <param name="action">The block to call when the cell has been pressed</param>
        /// <returns>A CPPopupListItem that can be added to a popup view</returns>
        private CPPopupListItem CreateForMKFormatItem(CPMKFormattingType type, RPEditorSettingsBaseCell cell, CancellableObjectBlock action)
        {
            return new CPPopupListItem(ContextId,
                null,
                0,
                NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteMKFormattingType(type)),
                NumberSpec.MKFormat == type,
                DashboardEnumSerialization.WriteMKFormattingType(type),
                cell.CurrentHeight,
                action);
        }

        /// <summary>
        /// Sets the large number value to the info fill
        /// </summary>
        /// <param name="info">The info object representing this cell</param>
        private void SetLargeNumber(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteMKFormattingType(NumberSpec.MKFormat));
        }

        /// <summary>
        /// Updates the selection for the large number
        /// </summary>
        /// <param name="val">The string value of the value</param>
        private void UpdateLargeNumber(string val)
        {
            CPMKFormattingType newFormat = DashboardEnumDeserialization.ReadMKFormattingType(val); 
            CPMKFormattingType oldFormat = NumberSpec.MKFormat;
            // The abbreviation is written to the field spec only. The grid refreshes even when the
            // same option is picked again.
            if (newFormat != oldFormat)
            {
                NumberSpec.MKFormat = newFormat;
            }
            RefreshGrid();
        }

        /// <summary>
        /// Gets the date formats the depending on the state of <see cref="DateAggregatable"/> property.
        /// </summary>
        /// <returns/>
        private CPList GetDateFormats()
        {
            // Aggregated editors list formats for the field's date aggregation level, and other
            // editors list them by data type alone. Both lists come from the default settings.
            return DateAggregatable ? _defaultSettings.GetFieldEditorDefaultAggregatedDateFormats(_dataType, _field.DateAggregation)
                                    : _defaultSettings.GetFieldEditorDefaultDateTimeFormats(_dataType); 
        }
    }
}
