/*
 * Holds the chart's data tooltip settings as properties that report their own changes: position
 * offsets, grouped-position modes, series and column filters, value and header formatting, and the
 * colors, margins, fonts, texts and visibility of the header, group, value and summary rows. Every
 * setter runs the same three steps. It reads the old backing value, writes the new one, and calls
 * OnPropertyUpdated with the property's name constant, the old value and the new value only when
 * the two differ. Because the write comes before the call, any handler reached from
 * OnPropertyUpdated already sees the new value through the getter. How "differ" is decided depends
 * on the type: numbers, bools, enums and strings compare by value, while arrays, and FontInfo
 * through explicit object casts, compare by reference.
 */
namespace Infragistics.Reveal.Controls.Charts
{

    internal abstract partial class DomainChart : global::System.Runtime.CompilerServices.IWidgetInternalObject, global::System.ComponentModel.INotifyPropertyChanged, global::Infragistics.Reveal.Controls.IDataLegendTarget, global::Infragistics.Reveal.Controls.Toolbar.IToolbarTarget
    {
        /// <summary>
        /// Horizontal offset for the tooltip position. It is stored exactly as given, with no
        /// clamping, so -4 stays -4 and is reported like any other change. Because doubles are
        /// compared with !=, assigning double.NaN while the field already holds NaN still raises
        /// OnPropertyUpdated, since NaN never equals itself.
        /// </summary>
        public double DataToolTipPositionOffsetX
        {
            get
            {
                return this._dataToolTipPositionOffsetX;
            }
            set
            {
                // The old value must be captured before the assignment. If this read moved below
                // the write, both arguments would be the new value, the guard below could never
                // pass, and no change would ever be reported.
                var vdataToolTipPositionOffsetXPrev = this._dataToolTipPositionOffsetX;
                this._dataToolTipPositionOffsetX = value;
                // This guard keeps repeated identical assignments quiet. Setting 5.0 over 5.0 only
                // rewrites the field, while setting 5.0 over 3.0 reports old 3.0 and new 5.0.
                if (vdataToolTipPositionOffsetXPrev != this._dataToolTipPositionOffsetX)
                {
                    // This runs after the field write, so a handler that reads
                    // DataToolTipPositionOffsetX gets the new value. The name constant tells the
                    // receiver which of the many tooltip settings changed.
                    OnPropertyUpdated(DataToolTipPositionOffsetXPropertyName, vdataToolTipPositionOffsetXPrev, this._dataToolTipPositionOffsetX);
                }
            }
        }

        /// <summary>
        /// Vertical offset, kept in its own field and independent of the X offset. Changing only Y
        /// raises one notification carrying Y's name and leaves X untouched. The NaN rule for X
        /// applies here too.
        /// </summary>
        public double DataToolTipPositionOffsetY
        {
            get
            {
                return this._dataToolTipPositionOffsetY;
            }
            set
            {
                // The previous Y is read first for the same reason as for X: OnPropertyUpdated
                // needs the value that was replaced.
                var vdataToolTipPositionOffsetYPrev = this._dataToolTipPositionOffsetY;
                this._dataToolTipPositionOffsetY = value;
                if (vdataToolTipPositionOffsetYPrev != this._dataToolTipPositionOffsetY)
                {
                    OnPropertyUpdated(DataToolTipPositionOffsetYPropertyName, vdataToolTipPositionOffsetYPrev, this._dataToolTipPositionOffsetY);
                }
            }
        }


        /// <summary>
        /// A second horizontal offset, held in a field separate from DataToolTipPositionOffsetX;
        /// nothing in this setter copies one into the other. The attribute records 10 as the
        /// default-number metadata. The setter itself does not apply that default; the getter
        /// returns whatever was last stored.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(10d)]
        public double DataToolTipDefaultPositionOffsetX
        {
            get
            {
                return this._dataToolTipDefaultPositionOffsetX;
            }
            set
            {
                var vdataToolTipDefaultPositionOffsetXPrev = this._dataToolTipDefaultPositionOffsetX;
                this._dataToolTipDefaultPositionOffsetX = value;
                if (vdataToolTipDefaultPositionOffsetXPrev != this._dataToolTipDefaultPositionOffsetX)
                {
                    OnPropertyUpdated(DataToolTipDefaultPositionOffsetXPropertyName, vdataToolTipDefaultPositionOffsetXPrev, this._dataToolTipDefaultPositionOffsetX);
                }
            }
        }


        /// <summary>
        /// Vertical partner of the default X offset. It carries the same 10 in its default-number
        /// attribute and is likewise stored and reported without any range check.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(10d)]
        public double DataToolTipDefaultPositionOffsetY
        {
            get
            {
                return this._dataToolTipDefaultPositionOffsetY;
            }
            set
            {
                var vdataToolTipDefaultPositionOffsetYPrev = this._dataToolTipDefaultPositionOffsetY;
                this._dataToolTipDefaultPositionOffsetY = value;
                if (vdataToolTipDefaultPositionOffsetYPrev != this._dataToolTipDefaultPositionOffsetY)
                {
                    OnPropertyUpdated(DataToolTipDefaultPositionOffsetYPropertyName, vdataToolTipDefaultPositionOffsetYPrev, this._dataToolTipDefaultPositionOffsetY);
                }
            }
        }


        /// <summary>
        /// The property is named ...ModeX, but it reads and writes _dataToolTipGroupedPositionX and
        /// reports under DataToolTipGroupedPositionModeXPropertyName. The default attribute names
        /// the string "auto" while the property itself holds a DataTooltipGroupedPositionX enum
        /// value. Enum members compare by value, so assigning the same member twice notifies only
        /// once.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataTooltipGroupedPositionX DataToolTipGroupedPositionModeX
        {
            get
            {
                return this._dataToolTipGroupedPositionX;
            }
            set
            {
                var vdataToolTipGroupedPositionXPrev = this._dataToolTipGroupedPositionX;
                this._dataToolTipGroupedPositionX = value;
                if (vdataToolTipGroupedPositionXPrev != this._dataToolTipGroupedPositionX)
                {
                    OnPropertyUpdated(DataToolTipGroupedPositionModeXPropertyName, vdataToolTipGroupedPositionXPrev, this._dataToolTipGroupedPositionX);
                }
            }
        }


        /// <summary>
        /// Y counterpart of the grouped position mode, backed by _dataToolTipGroupedPositionY. Its
        /// notification is separate from the X mode's, so changing both means two OnPropertyUpdated
        /// calls, X first if assigned first.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataTooltipGroupedPositionY DataToolTipGroupedPositionModeY
        {
            get
            {
                return this._dataToolTipGroupedPositionY;
            }
            set
            {
                var vdataToolTipGroupedPositionYPrev = this._dataToolTipGroupedPositionY;
                this._dataToolTipGroupedPositionY = value;
                if (vdataToolTipGroupedPositionYPrev != this._dataToolTipGroupedPositionY)
                {
                    OnPropertyUpdated(DataToolTipGroupedPositionModeYPropertyName, vdataToolTipGroupedPositionYPrev, this._dataToolTipGroupedPositionY);
                }
            }
        }


        /// <summary>
        /// Boolean flag whose default-boolean metadata is true. A notification follows only a real
        /// flip: true over true is silent, false over true reports old true and new false.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool DataToolTipShouldUpdateWhenSeriesDataChanges
        {
            get
            {
                return this._dataToolTipShouldUpdateWhenSeriesDataChanges;
            }
            set
            {
                var vdataToolTipShouldUpdateWhenSeriesDataChangesPrev = this._dataToolTipShouldUpdateWhenSeriesDataChanges;
                this._dataToolTipShouldUpdateWhenSeriesDataChanges = value;
                if (vdataToolTipShouldUpdateWhenSeriesDataChangesPrev != this._dataToolTipShouldUpdateWhenSeriesDataChanges)
                {
                    OnPropertyUpdated(DataToolTipShouldUpdateWhenSeriesDataChangesPropertyName, vdataToolTipShouldUpdateWhenSeriesDataChangesPrev, this._dataToolTipShouldUpdateWhenSeriesDataChanges);
                }
            }
        }


        /// <summary>
        /// The TypeConverter attribute names StringArrayConverter for building this array from
        /// another representation. Inside the setter the array is compared by reference, because C#
        /// arrays have no value equality operator. The getter hands back the stored array itself,
        /// not a copy.
        /// </summary>
        [global::System.ComponentModel.TypeConverterAttribute(typeof(global::Infragistics.Reveal.Controls.StringArrayConverter))]
        public string[] DataToolTipIncludedSeries
        {
            get
            {
                return this._dataToolTipIncludedSeries;
            }
            set
            {
                var vdataToolTipIncludedSeriesPrev = this._dataToolTipIncludedSeries;
                this._dataToolTipIncludedSeries = value;
                // Because this is a reference comparison, a new array with identical contents
                // still notifies, while editing an element of the already stored array raises
                // nothing. Assigning a fresh array is the only way to have such an edit reported.
                // Null over null is silent; an empty array over null notifies.
                if (vdataToolTipIncludedSeriesPrev != this._dataToolTipIncludedSeries)
                {
                    OnPropertyUpdated(DataToolTipIncludedSeriesPropertyName, vdataToolTipIncludedSeriesPrev, this._dataToolTipIncludedSeries);
                }
            }
        }


        /// <summary>
        /// Excluded-series list, kept in a field separate from the included list and compared by
        /// reference in the same way. This setter does nothing about a name that appears in both
        /// lists; it stores each array as given.
        /// </summary>
        [global::System.ComponentModel.TypeConverterAttribute(typeof(global::Infragistics.Reveal.Controls.StringArrayConverter))]
        public string[] DataToolTipExcludedSeries
        {
            get
            {
                return this._dataToolTipExcludedSeries;
            }
            set
            {
                var vdataToolTipExcludedSeriesPrev = this._dataToolTipExcludedSeries;
                this._dataToolTipExcludedSeries = value;
                if (vdataToolTipExcludedSeriesPrev != this._dataToolTipExcludedSeries)
                {
                    OnPropertyUpdated(DataToolTipExcludedSeriesPropertyName, vdataToolTipExcludedSeriesPrev, this._dataToolTipExcludedSeries);
                }
            }
        }


        /// <summary>
        /// Included-column names, converted through StringArrayConverter like the series lists. The
        /// same reference rule holds: swapping in an equal but distinct array reports a change.
        /// </summary>
        [global::System.ComponentModel.TypeConverterAttribute(typeof(global::Infragistics.Reveal.Controls.StringArrayConverter))]
        public string[] DataToolTipIncludedColumns
        {
            get
            {
                return this._dataToolTipIncludedColumns;
            }
            set
            {
                var vdataToolTipIncludedColumnsPrev = this._dataToolTipIncludedColumns;
                this._dataToolTipIncludedColumns = value;
                if (vdataToolTipIncludedColumnsPrev != this._dataToolTipIncludedColumns)
                {
                    OnPropertyUpdated(DataToolTipIncludedColumnsPropertyName, vdataToolTipIncludedColumnsPrev, this._dataToolTipIncludedColumns);
                }
            }
        }


        /// <summary>
        /// Excluded-column names, the fourth string-array filter. Like the other three, the stored
        /// array is shared with whoever assigned it, so later edits to it by that caller change
        /// what the getter returns without any notification.
        /// </summary>
        [global::System.ComponentModel.TypeConverterAttribute(typeof(global::Infragistics.Reveal.Controls.StringArrayConverter))]
        public string[] DataToolTipExcludedColumns
        {
            get
            {
                return this._dataToolTipExcludedColumns;
            }
            set
            {
                var vdataToolTipExcludedColumnsPrev = this._dataToolTipExcludedColumns;
                this._dataToolTipExcludedColumns = value;
                if (vdataToolTipExcludedColumnsPrev != this._dataToolTipExcludedColumns)
                {
                    OnPropertyUpdated(DataToolTipExcludedColumnsPropertyName, vdataToolTipExcludedColumnsPrev, this._dataToolTipExcludedColumns);
                }
            }
        }


        /// <summary>
        /// Abbreviation mode for tooltip values, a DataAbbreviationMode enum whose default metadata
        /// is the string "auto". It is compared by enum value.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataAbbreviationMode DataToolTipValueFormatAbbreviation
        {
            get
            {
                return this._dataToolTipValueFormatAbbreviation;
            }
            set
            {
                var vdataToolTipValueFormatAbbreviationPrev = this._dataToolTipValueFormatAbbreviation;
                this._dataToolTipValueFormatAbbreviation = value;
                if (vdataToolTipValueFormatAbbreviationPrev != this._dataToolTipValueFormatAbbreviation)
                {
                    OnPropertyUpdated(DataToolTipValueFormatAbbreviationPropertyName, vdataToolTipValueFormatAbbreviationPrev, this._dataToolTipValueFormatAbbreviation);
                }
            }
        }


        /// <summary>
        /// Upper fraction-digit setting, stored as an int. Its default metadata is -1. Nothing here
        /// relates it to DataToolTipValueFormatMinFractions: setting Min to 4 and Max to 2 stores
        /// both and raises two separate notifications.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(-1d)]
        public int DataToolTipValueFormatMaxFractions
        {
            get
            {
                return this._dataToolTipValueFormatMaxFractions;
            }
            set
            {
                var vdataToolTipValueFormatMaxFractionsPrev = this._dataToolTipValueFormatMaxFractions;
                this._dataToolTipValueFormatMaxFractions = value;
                if (vdataToolTipValueFormatMaxFractionsPrev != this._dataToolTipValueFormatMaxFractions)
                {
                    OnPropertyUpdated(DataToolTipValueFormatMaxFractionsPropertyName, vdataToolTipValueFormatMaxFractionsPrev, this._dataToolTipValueFormatMaxFractions);
                }
            }
        }


        /// <summary>
        /// Lower fraction-digit setting, also with -1 as default metadata. Int comparison means 2
        /// over 2 is silent and 3 over 2 reports the change.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultNumberAttribute(-1d)]
        public int DataToolTipValueFormatMinFractions
        {
            get
            {
                return this._dataToolTipValueFormatMinFractions;
            }
            set
            {
                var vdataToolTipValueFormatMinFractionsPrev = this._dataToolTipValueFormatMinFractions;
                this._dataToolTipValueFormatMinFractions = value;
                if (vdataToolTipValueFormatMinFractionsPrev != this._dataToolTipValueFormatMinFractions)
                {
                    OnPropertyUpdated(DataToolTipValueFormatMinFractionsPropertyName, vdataToolTipValueFormatMinFractionsPrev, this._dataToolTipValueFormatMinFractions);
                }
            }
        }


        /// <summary>
        /// Value format mode, typed with the DataLegendValueMode enum, with "auto" in its default
        /// metadata. Only a change of member is reported.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataLegendValueMode DataToolTipValueFormatMode
        {
            get
            {
                return this._dataToolTipValueFormatMode;
            }
            set
            {
                var vdataToolTipValueFormatModePrev = this._dataToolTipValueFormatMode;
                this._dataToolTipValueFormatMode = value;
                if (vdataToolTipValueFormatModePrev != this._dataToolTipValueFormatMode)
                {
                    OnPropertyUpdated(DataToolTipValueFormatModePropertyName, vdataToolTipValueFormatModePrev, this._dataToolTipValueFormatMode);
                }
            }
        }


        /// <summary>
        /// Culture name for value formatting, kept as a plain string. The string != operator
        /// compares contents, so replacing "en-US" with a separately built "en-US" raises nothing.
        /// Null and the empty string count as different, so switching between them notifies. The
        /// string is only stored here; nothing in this setter parses or checks it.
        /// </summary>
        public string DataToolTipValueFormatCulture
        {
            get
            {
                return this._dataToolTipValueFormatCulture;
            }
            set
            {
                var vdataToolTipValueFormatCulturePrev = this._dataToolTipValueFormatCulture;
                this._dataToolTipValueFormatCulture = value;
                if (vdataToolTipValueFormatCulturePrev != this._dataToolTipValueFormatCulture)
                {
                    OnPropertyUpdated(DataToolTipValueFormatCulturePropertyName, vdataToolTipValueFormatCulturePrev, this._dataToolTipValueFormatCulture);
                }
            }
        }


        /// <summary>
        /// Grouping flag for value formatting, with true as default metadata; only a real flip is
        /// reported.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool DataToolTipValueFormatUseGrouping
        {
            get
            {
                return this._dataToolTipValueFormatUseGrouping;
            }
            set
            {
                var vdataToolTipValueFormatUseGroupingPrev = this._dataToolTipValueFormatUseGrouping;
                this._dataToolTipValueFormatUseGrouping = value;
                if (vdataToolTipValueFormatUseGroupingPrev != this._dataToolTipValueFormatUseGrouping)
                {
                    OnPropertyUpdated(DataToolTipValueFormatUseGroupingPropertyName, vdataToolTipValueFormatUseGroupingPrev, this._dataToolTipValueFormatUseGrouping);
                }
            }
        }


        /// <summary>
        /// Format string for values, compared by content like the culture. Assigning null where
        /// text was set notifies with the old text as the previous value.
        /// </summary>
        public string DataToolTipValueFormatString
        {
            get
            {
                return this._dataToolTipValueFormatString;
            }
            set
            {
                var vdataToolTipValueFormatStringPrev = this._dataToolTipValueFormatString;
                this._dataToolTipValueFormatString = value;
                if (vdataToolTipValueFormatStringPrev != this._dataToolTipValueFormatString)
                {
                    OnPropertyUpdated(DataToolTipValueFormatStringPropertyName, vdataToolTipValueFormatStringPrev, this._dataToolTipValueFormatString);
                }
            }
        }


        /// <summary>
        /// Value format specifiers, held as an object array, so elements of any type are accepted
        /// and none are inspected here. Two JSON API attributes mark the property as
        /// must-set-in-code on a list of platforms and as a collection of FormatSpecifier items.
        /// The array is compared by reference, so in-place edits go unreported.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPIMustSetInCodePlatformsAttribute(@"WebComponents;Blazor;React;WPF;Angular")]
        [System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute(@"FormatSpecifier")]
        public object[] DataToolTipValueFormatSpecifiers
        {
            get
            {
                return this._dataToolTipValueFormatSpecifiers;
            }
            set
            {
                var vdataToolTipValueFormatSpecifiersPrev = this._dataToolTipValueFormatSpecifiers;
                this._dataToolTipValueFormatSpecifiers = value;
                if (vdataToolTipValueFormatSpecifiersPrev != this._dataToolTipValueFormatSpecifiers)
                {
                    OnPropertyUpdated(DataToolTipValueFormatSpecifiersPropertyName, vdataToolTipValueFormatSpecifiersPrev, this._dataToolTipValueFormatSpecifiers);
                }
            }
        }


        /// <summary>
        /// Margin around each value row. Thickness is a struct, so the != below compiles only
        /// through the operator that Thickness itself defines; the comparison follows that
        /// operator, not reference identity. The getter returns a copy, so a caller must assign a
        /// whole new Thickness to change the margin.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipValueRowMargin
        {
            get
            {
                return this._dataToolTipValueRowMargin;
            }
            set
            {
                var vdataToolTipValueRowMarginPrev = this._dataToolTipValueRowMargin;
                this._dataToolTipValueRowMargin = value;
                // Any operand of Thickness equality that differs, such as one side changing from 0
                // to 2, makes this guard pass and report the old and new margins.
                if (vdataToolTipValueRowMarginPrev != this._dataToolTipValueRowMargin)
                {
                    OnPropertyUpdated(DataToolTipValueRowMarginPropertyName, vdataToolTipValueRowMarginPrev, this._dataToolTipValueRowMargin);
                }
            }
        }


        /// <summary>
        /// Visibility flag for the value row, with true as default metadata.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool DataToolTipValueRowVisible
        {
            get
            {
                return this._dataToolTipValueRowVisible;
            }
            set
            {
                var vdataToolTipValueRowVisiblePrev = this._dataToolTipValueRowVisible;
                this._dataToolTipValueRowVisible = value;
                if (vdataToolTipValueRowVisiblePrev != this._dataToolTipValueRowVisible)
                {
                    OnPropertyUpdated(DataToolTipValueRowVisiblePropertyName, vdataToolTipValueRowVisiblePrev, this._dataToolTipValueRowVisible);
                }
            }
        }


        /// <summary>
        /// Text for values with missing data, with "N/A" as default-string metadata. Content
        /// comparison applies: reassigning "N/A" is silent, and clearing it to null or "" reports a
        /// change.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"N/A")]
        public string DataToolTipValueTextWhenMissingData
        {
            get
            {
                return this._dataToolTipValueTextWhenMissingData;
            }
            set
            {
                var vdataToolTipValueTextWhenMissingDataPrev = this._dataToolTipValueTextWhenMissingData;
                this._dataToolTipValueTextWhenMissingData = value;
                if (vdataToolTipValueTextWhenMissingDataPrev != this._dataToolTipValueTextWhenMissingData)
                {
                    OnPropertyUpdated(DataToolTipValueTextWhenMissingDataPropertyName, vdataToolTipValueTextWhenMissingDataPrev, this._dataToolTipValueTextWhenMissingData);
                }
            }
        }


        /// <summary>
        /// Flag on whether value text takes series colors. Unlike the neighbouring flags it has no
        /// default attribute, but it follows the same flip-only notification.
        /// </summary>
        public bool DataToolTipValueTextUseSeriesColors
        {
            get
            {
                return this._dataToolTipValueTextUseSeriesColors;
            }
            set
            {
                var vdataToolTipValueTextUseSeriesColorsPrev = this._dataToolTipValueTextUseSeriesColors;
                this._dataToolTipValueTextUseSeriesColors = value;
                if (vdataToolTipValueTextUseSeriesColorsPrev != this._dataToolTipValueTextUseSeriesColors)
                {
                    OnPropertyUpdated(DataToolTipValueTextUseSeriesColorsPropertyName, vdataToolTipValueTextUseSeriesColorsPrev, this._dataToolTipValueTextUseSeriesColors);
                }
            }
        }


        /// <summary>
        /// Margin for the value text, separate from the value row margin above. It follows the same
        /// struct-equality rule, and editing a returned copy has no effect on the stored margin.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipValueTextMargin
        {
            get
            {
                return this._dataToolTipValueTextMargin;
            }
            set
            {
                var vdataToolTipValueTextMarginPrev = this._dataToolTipValueTextMargin;
                this._dataToolTipValueTextMargin = value;
                if (vdataToolTipValueTextMarginPrev != this._dataToolTipValueTextMargin)
                {
                    OnPropertyUpdated(DataToolTipValueTextMarginPropertyName, vdataToolTipValueTextMarginPrev, this._dataToolTipValueTextMargin);
                }
            }
        }


        /// <summary>
        /// Brush for value text, compared with whatever != the Brush type resolves to. Null is
        /// accepted, and moving between null and a brush counts as a change.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipValueTextColor
        {
            get
            {
                return this._dataToolTipValueTextColor;
            }
            set
            {
                var vdataToolTipValueTextColorPrev = this._dataToolTipValueTextColor;
                this._dataToolTipValueTextColor = value;
                if (vdataToolTipValueTextColorPrev != this._dataToolTipValueTextColor)
                {
                    OnPropertyUpdated(DataToolTipValueTextColorPropertyName, vdataToolTipValueTextColorPrev, this._dataToolTipValueTextColor);
                }
            }
        }


        /// <summary>
        /// The font attribute records a style key, a label, the family Verdana, size 13 and two
        /// false flags. Those are metadata only; the setter stores whatever FontInfo instance it
        /// receives, including null.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipValueText", @"value text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipValueTextStyle
        {
            get
            {
                return this._dataToolTipValueTextStyle;
            }
            set
            {
                var vdataToolTipValueTextStylePrev = this._dataToolTipValueTextStyle;
                this._dataToolTipValueTextStyle = value;
                // The object casts force a reference comparison and bypass any == that FontInfo
                // may define. Changing a property on the stored FontInfo and assigning that same
                // instance again reports nothing. A new instance with identical settings does
                // report a change.
                if ((object)vdataToolTipValueTextStylePrev != (object)this._dataToolTipValueTextStyle)
                {
                    OnPropertyUpdated(DataToolTipValueTextStylePropertyName, vdataToolTipValueTextStylePrev, this._dataToolTipValueTextStyle);
                }
            }
        }


        /// <summary>
        /// Format string for the header, kept apart from the value format string and compared by
        /// content.
        /// </summary>
        public string DataToolTipHeaderFormatString
        {
            get
            {
                return this._dataToolTipHeaderFormatString;
            }
            set
            {
                var vdataToolTipHeaderFormatStringPrev = this._dataToolTipHeaderFormatString;
                this._dataToolTipHeaderFormatString = value;
                if (vdataToolTipHeaderFormatStringPrev != this._dataToolTipHeaderFormatString)
                {
                    OnPropertyUpdated(DataToolTipHeaderFormatStringPropertyName, vdataToolTipHeaderFormatStringPrev, this._dataToolTipHeaderFormatString);
                }
            }
        }


        /// <summary>
        /// Header format specifiers, marked by the same pair of JSON API attributes as the value
        /// specifiers. Compared by array reference.
        /// </summary>
        [System.Runtime.CompilerServices.JsonAPIMustSetInCodePlatformsAttribute(@"WebComponents;Blazor;React;WPF;Angular")]
        [System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute(@"FormatSpecifier")]
        public object[] DataToolTipHeaderFormatSpecifiers
        {
            get
            {
                return this._dataToolTipHeaderFormatSpecifiers;
            }
            set
            {
                var vdataToolTipHeaderFormatSpecifiersPrev = this._dataToolTipHeaderFormatSpecifiers;
                this._dataToolTipHeaderFormatSpecifiers = value;
                if (vdataToolTipHeaderFormatSpecifiersPrev != this._dataToolTipHeaderFormatSpecifiers)
                {
                    OnPropertyUpdated(DataToolTipHeaderFormatSpecifiersPropertyName, vdataToolTipHeaderFormatSpecifiersPrev, this._dataToolTipHeaderFormatSpecifiers);
                }
            }
        }


        /// <summary>
        /// Culture name for header formatting. It is separate from DataToolTipValueFormatCulture,
        /// so setting one leaves the other unchanged.
        /// </summary>
        public string DataToolTipHeaderFormatCulture
        {
            get
            {
                return this._dataToolTipHeaderFormatCulture;
            }
            set
            {
                var vdataToolTipHeaderFormatCulturePrev = this._dataToolTipHeaderFormatCulture;
                this._dataToolTipHeaderFormatCulture = value;
                if (vdataToolTipHeaderFormatCulturePrev != this._dataToolTipHeaderFormatCulture)
                {
                    OnPropertyUpdated(DataToolTipHeaderFormatCulturePropertyName, vdataToolTipHeaderFormatCulturePrev, this._dataToolTipHeaderFormatCulture);
                }
            }
        }


        /// <summary>
        /// Date mode for the header, a DataLegendHeaderDateMode enum with "auto" as default
        /// metadata.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataLegendHeaderDateMode DataToolTipHeaderFormatDate
        {
            get
            {
                return this._dataToolTipHeaderFormatDate;
            }
            set
            {
                var vdataToolTipHeaderFormatDatePrev = this._dataToolTipHeaderFormatDate;
                this._dataToolTipHeaderFormatDate = value;
                if (vdataToolTipHeaderFormatDatePrev != this._dataToolTipHeaderFormatDate)
                {
                    OnPropertyUpdated(DataToolTipHeaderFormatDatePropertyName, vdataToolTipHeaderFormatDatePrev, this._dataToolTipHeaderFormatDate);
                }
            }
        }


        /// <summary>
        /// Time mode for the header, a DataLegendHeaderTimeMode enum whose field and notification
        /// are independent of the date mode.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataLegendHeaderTimeMode DataToolTipHeaderFormatTime
        {
            get
            {
                return this._dataToolTipHeaderFormatTime;
            }
            set
            {
                var vdataToolTipHeaderFormatTimePrev = this._dataToolTipHeaderFormatTime;
                this._dataToolTipHeaderFormatTime = value;
                if (vdataToolTipHeaderFormatTimePrev != this._dataToolTipHeaderFormatTime)
                {
                    OnPropertyUpdated(DataToolTipHeaderFormatTimePropertyName, vdataToolTipHeaderFormatTimePrev, this._dataToolTipHeaderFormatTime);
                }
            }
        }


        /// <summary>
        /// Literal header text, compared by string content. Null is allowed and treated as
        /// different from "".
        /// </summary>
        public string DataToolTipHeaderText
        {
            get
            {
                return this._dataToolTipHeaderText;
            }
            set
            {
                var vdataToolTipHeaderTextPrev = this._dataToolTipHeaderText;
                this._dataToolTipHeaderText = value;
                if (vdataToolTipHeaderTextPrev != this._dataToolTipHeaderText)
                {
                    OnPropertyUpdated(DataToolTipHeaderTextPropertyName, vdataToolTipHeaderTextPrev, this._dataToolTipHeaderText);
                }
            }
        }


        /// <summary>
        /// Brush for the header text, with null accepted.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipHeaderTextColor
        {
            get
            {
                return this._dataToolTipHeaderTextColor;
            }
            set
            {
                var vdataToolTipHeaderTextColorPrev = this._dataToolTipHeaderTextColor;
                this._dataToolTipHeaderTextColor = value;
                if (vdataToolTipHeaderTextColorPrev != this._dataToolTipHeaderTextColor)
                {
                    OnPropertyUpdated(DataToolTipHeaderTextColorPropertyName, vdataToolTipHeaderTextColorPrev, this._dataToolTipHeaderTextColor);
                }
            }
        }


        /// <summary>
        /// Margin around the header text itself. It is a separate field from the header row margin
        /// that follows.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipHeaderTextMargin
        {
            get
            {
                return this._dataToolTipHeaderTextMargin;
            }
            set
            {
                var vdataToolTipHeaderTextMarginPrev = this._dataToolTipHeaderTextMargin;
                this._dataToolTipHeaderTextMargin = value;
                if (vdataToolTipHeaderTextMarginPrev != this._dataToolTipHeaderTextMargin)
                {
                    OnPropertyUpdated(DataToolTipHeaderTextMarginPropertyName, vdataToolTipHeaderTextMarginPrev, this._dataToolTipHeaderTextMargin);
                }
            }
        }


        /// <summary>
        /// Margin for the whole header row. It is compared by the Thickness operator, so only a
        /// different set of edges is reported.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipHeaderRowMargin
        {
            get
            {
                return this._dataToolTipHeaderRowMargin;
            }
            set
            {
                var vdataToolTipHeaderRowMarginPrev = this._dataToolTipHeaderRowMargin;
                this._dataToolTipHeaderRowMargin = value;
                if (vdataToolTipHeaderRowMarginPrev != this._dataToolTipHeaderRowMargin)
                {
                    OnPropertyUpdated(DataToolTipHeaderRowMarginPropertyName, vdataToolTipHeaderRowMarginPrev, this._dataToolTipHeaderRowMargin);
                }
            }
        }


        /// <summary>
        /// Header row visibility, with true as default metadata, the same default the value row
        /// carries.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(true)]
        public bool DataToolTipHeaderRowVisible
        {
            get
            {
                return this._dataToolTipHeaderRowVisible;
            }
            set
            {
                var vdataToolTipHeaderRowVisiblePrev = this._dataToolTipHeaderRowVisible;
                this._dataToolTipHeaderRowVisible = value;
                if (vdataToolTipHeaderRowVisiblePrev != this._dataToolTipHeaderRowVisible)
                {
                    OnPropertyUpdated(DataToolTipHeaderRowVisiblePropertyName, vdataToolTipHeaderRowVisiblePrev, this._dataToolTipHeaderRowVisible);
                }
            }
        }


        /// <summary>
        /// Font for the header text. Its attribute records Verdana at 13 under the
        /// DataToolTipHeaderText key. As with every FontInfo here, change is detected by reference
        /// identity.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipHeaderText", @"data tooltip header text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipHeaderTextStyle
        {
            get
            {
                return this._dataToolTipHeaderTextStyle;
            }
            set
            {
                var vdataToolTipHeaderTextStylePrev = this._dataToolTipHeaderTextStyle;
                this._dataToolTipHeaderTextStyle = value;
                // This is a reference check, so mutating the current FontInfo in place and
                // reassigning it is silent. Assigning a new instance is how a font change gets
                // reported.
                if ((object)vdataToolTipHeaderTextStylePrev != (object)this._dataToolTipHeaderTextStyle)
                {
                    OnPropertyUpdated(DataToolTipHeaderTextStylePropertyName, vdataToolTipHeaderTextStylePrev, this._dataToolTipHeaderTextStyle);
                }
            }
        }


        /// <summary>
        /// Brush for group text, kept apart from the header and value text brushes.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipGroupTextColor
        {
            get
            {
                return this._dataToolTipGroupTextColor;
            }
            set
            {
                var vdataToolTipGroupTextColorPrev = this._dataToolTipGroupTextColor;
                this._dataToolTipGroupTextColor = value;
                if (vdataToolTipGroupTextColorPrev != this._dataToolTipGroupTextColor)
                {
                    OnPropertyUpdated(DataToolTipGroupTextColorPropertyName, vdataToolTipGroupTextColorPrev, this._dataToolTipGroupTextColor);
                }
            }
        }


        /// <summary>
        /// Margin around the group text, compared through the Thickness operator.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipGroupTextMargin
        {
            get
            {
                return this._dataToolTipGroupTextMargin;
            }
            set
            {
                var vdataToolTipGroupTextMarginPrev = this._dataToolTipGroupTextMargin;
                this._dataToolTipGroupTextMargin = value;
                if (vdataToolTipGroupTextMarginPrev != this._dataToolTipGroupTextMargin)
                {
                    OnPropertyUpdated(DataToolTipGroupTextMarginPropertyName, vdataToolTipGroupTextMarginPrev, this._dataToolTipGroupTextMargin);
                }
            }
        }


        /// <summary>
        /// Margin for the group row as a whole, independent of the group text margin.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipGroupRowMargin
        {
            get
            {
                return this._dataToolTipGroupRowMargin;
            }
            set
            {
                var vdataToolTipGroupRowMarginPrev = this._dataToolTipGroupRowMargin;
                this._dataToolTipGroupRowMargin = value;
                if (vdataToolTipGroupRowMarginPrev != this._dataToolTipGroupRowMargin)
                {
                    OnPropertyUpdated(DataToolTipGroupRowMarginPropertyName, vdataToolTipGroupRowMarginPrev, this._dataToolTipGroupRowMargin);
                }
            }
        }


        /// <summary>
        /// Group row visibility. Its default metadata is false, unlike the header and value rows,
        /// whose defaults are true.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultBooleanAttribute(false)]
        public bool DataToolTipGroupRowVisible
        {
            get
            {
                return this._dataToolTipGroupRowVisible;
            }
            set
            {
                var vdataToolTipGroupRowVisiblePrev = this._dataToolTipGroupRowVisible;
                this._dataToolTipGroupRowVisible = value;
                if (vdataToolTipGroupRowVisiblePrev != this._dataToolTipGroupRowVisible)
                {
                    OnPropertyUpdated(DataToolTipGroupRowVisiblePropertyName, vdataToolTipGroupRowVisiblePrev, this._dataToolTipGroupRowVisible);
                }
            }
        }


        /// <summary>
        /// Font for group text, with Verdana at 13 in its attribute and a reference comparison in
        /// the setter.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipGroupText", @"data tooltip Group text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipGroupTextStyle
        {
            get
            {
                return this._dataToolTipGroupTextStyle;
            }
            set
            {
                var vdataToolTipGroupTextStylePrev = this._dataToolTipGroupTextStyle;
                this._dataToolTipGroupTextStyle = value;
                if ((object)vdataToolTipGroupTextStylePrev != (object)this._dataToolTipGroupTextStyle)
                {
                    OnPropertyUpdated(DataToolTipGroupTextStylePropertyName, vdataToolTipGroupTextStylePrev, this._dataToolTipGroupTextStyle);
                }
            }
        }


        /// <summary>
        /// Brush for the summary title text.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipSummaryTitleTextColor
        {
            get
            {
                return this._dataToolTipSummaryTitleTextColor;
            }
            set
            {
                var vdataToolTipSummaryTitleTextColorPrev = this._dataToolTipSummaryTitleTextColor;
                this._dataToolTipSummaryTitleTextColor = value;
                if (vdataToolTipSummaryTitleTextColorPrev != this._dataToolTipSummaryTitleTextColor)
                {
                    OnPropertyUpdated(DataToolTipSummaryTitleTextColorPropertyName, vdataToolTipSummaryTitleTextColorPrev, this._dataToolTipSummaryTitleTextColor);
                }
            }
        }


        /// <summary>
        /// Font for the summary title. The attribute's label reads "data tooltip summary text", and
        /// the comparison is by reference through object casts.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipSummaryTitleText", @"data tooltip summary text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipSummaryTitleTextStyle
        {
            get
            {
                return this._dataToolTipSummaryTitleTextStyle;
            }
            set
            {
                var vdataToolTipSummaryTitleTextStylePrev = this._dataToolTipSummaryTitleTextStyle;
                this._dataToolTipSummaryTitleTextStyle = value;
                if ((object)vdataToolTipSummaryTitleTextStylePrev != (object)this._dataToolTipSummaryTitleTextStyle)
                {
                    OnPropertyUpdated(DataToolTipSummaryTitleTextStylePropertyName, vdataToolTipSummaryTitleTextStylePrev, this._dataToolTipSummaryTitleTextStyle);
                }
            }
        }


        /// <summary>
        /// Summary type, typed with the DataLegendSummaryType enum and carrying "auto" as default
        /// metadata. It is compared by member value.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetDefaultStringAttribute(@"auto")]
        public global::Infragistics.Reveal.Controls.Charts.DataLegendSummaryType DataToolTipSummaryType
        {
            get
            {
                return this._dataToolTipSummaryType;
            }
            set
            {
                var vdataToolTipSummaryTypePrev = this._dataToolTipSummaryType;
                this._dataToolTipSummaryType = value;
                if (vdataToolTipSummaryTypePrev != this._dataToolTipSummaryType)
                {
                    OnPropertyUpdated(DataToolTipSummaryTypePropertyName, vdataToolTipSummaryTypePrev, this._dataToolTipSummaryType);
                }
            }
        }


        /// <summary>
        /// Title text for the summary row, stored as given and compared by content.
        /// </summary>
        public string DataToolTipSummaryTitleText
        {
            get
            {
                return this._dataToolTipSummaryTitleText;
            }
            set
            {
                var vdataToolTipSummaryTitleTextPrev = this._dataToolTipSummaryTitleText;
                this._dataToolTipSummaryTitleText = value;
                if (vdataToolTipSummaryTitleTextPrev != this._dataToolTipSummaryTitleText)
                {
                    OnPropertyUpdated(DataToolTipSummaryTitleTextPropertyName, vdataToolTipSummaryTitleTextPrev, this._dataToolTipSummaryTitleText);
                }
            }
        }


        /// <summary>
        /// Margin around the summary title text, one of two summary margins held in separate
        /// fields.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipSummaryTitleTextMargin
        {
            get
            {
                return this._dataToolTipSummaryTitleTextMargin;
            }
            set
            {
                var vdataToolTipSummaryTitleTextMarginPrev = this._dataToolTipSummaryTitleTextMargin;
                this._dataToolTipSummaryTitleTextMargin = value;
                if (vdataToolTipSummaryTitleTextMarginPrev != this._dataToolTipSummaryTitleTextMargin)
                {
                    OnPropertyUpdated(DataToolTipSummaryTitleTextMarginPropertyName, vdataToolTipSummaryTitleTextMarginPrev, this._dataToolTipSummaryTitleTextMargin);
                }
            }
        }


        /// <summary>
        /// Margin for the summary row, compared through the Thickness equality operator; assigning
        /// an equal Thickness is silent.
        /// </summary>
        [System.Runtime.CompilerServices.JSSuppressWidgetMemberAttribute()]
        public global::System.Windows.Thickness DataToolTipSummaryRowMargin
        {
            get
            {
                return this._dataToolTipSummaryRowMargin;
            }
            set
            {
                var vdataToolTipSummaryRowMarginPrev = this._dataToolTipSummaryRowMargin;
                this._dataToolTipSummaryRowMargin = value;
                if (vdataToolTipSummaryRowMarginPrev != this._dataToolTipSummaryRowMargin)
                {
                    OnPropertyUpdated(DataToolTipSummaryRowMarginPropertyName, vdataToolTipSummaryRowMarginPrev, this._dataToolTipSummaryRowMargin);
                }
            }
        }


        /// <summary>
        /// Brush for the summary value text.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipSummaryValueTextColor
        {
            get
            {
                return this._dataToolTipSummaryValueTextColor;
            }
            set
            {
                var vdataToolTipSummaryValueTextColorPrev = this._dataToolTipSummaryValueTextColor;
                this._dataToolTipSummaryValueTextColor = value;
                if (vdataToolTipSummaryValueTextColorPrev != this._dataToolTipSummaryValueTextColor)
                {
                    OnPropertyUpdated(DataToolTipSummaryValueTextColorPropertyName, vdataToolTipSummaryValueTextColorPrev, this._dataToolTipSummaryValueTextColor);
                }
            }
        }


        /// <summary>
        /// Font for summary values, compared by reference like the other FontInfo styles.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipSummaryValueText", @"data tooltip summary value text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipSummaryValueTextStyle
        {
            get
            {
                return this._dataToolTipSummaryValueTextStyle;
            }
            set
            {
                var vdataToolTipSummaryValueTextStylePrev = this._dataToolTipSummaryValueTextStyle;
                this._dataToolTipSummaryValueTextStyle = value;
                if ((object)vdataToolTipSummaryValueTextStylePrev != (object)this._dataToolTipSummaryValueTextStyle)
                {
                    OnPropertyUpdated(DataToolTipSummaryValueTextStylePropertyName, vdataToolTipSummaryValueTextStylePrev, this._dataToolTipSummaryValueTextStyle);
                }
            }
        }


        /// <summary>
        /// Label text for the summary, kept apart from the title and units texts.
        /// </summary>
        public string DataToolTipSummaryLabelText
        {
            get
            {
                return this._dataToolTipSummaryLabelText;
            }
            set
            {
                var vdataToolTipSummaryLabelTextPrev = this._dataToolTipSummaryLabelText;
                this._dataToolTipSummaryLabelText = value;
                if (vdataToolTipSummaryLabelTextPrev != this._dataToolTipSummaryLabelText)
                {
                    OnPropertyUpdated(DataToolTipSummaryLabelTextPropertyName, vdataToolTipSummaryLabelTextPrev, this._dataToolTipSummaryLabelText);
                }
            }
        }


        /// <summary>
        /// Brush for the summary label text; null is stored like any other brush.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipSummaryLabelTextColor
        {
            get
            {
                return this._dataToolTipSummaryLabelTextColor;
            }
            set
            {
                var vdataToolTipSummaryLabelTextColorPrev = this._dataToolTipSummaryLabelTextColor;
                this._dataToolTipSummaryLabelTextColor = value;
                if (vdataToolTipSummaryLabelTextColorPrev != this._dataToolTipSummaryLabelTextColor)
                {
                    OnPropertyUpdated(DataToolTipSummaryLabelTextColorPropertyName, vdataToolTipSummaryLabelTextColorPrev, this._dataToolTipSummaryLabelTextColor);
                }
            }
        }


        /// <summary>
        /// Font for the summary label, detected as changed only when a different instance is
        /// assigned.
        /// </summary>
        [System.Runtime.CompilerServices.WidgetFontPropertyAttribute(@"DataToolTipSummaryLabelText", @"data tooltip summary label text", @"Verdana", 13d, false, false)]
        public global::Infragistics.Reveal.FontInfo DataToolTipSummaryLabelTextStyle
        {
            get
            {
                return this._dataToolTipSummaryLabelTextStyle;
            }
            set
            {
                var vdataToolTipSummaryLabelTextStylePrev = this._dataToolTipSummaryLabelTextStyle;
                this._dataToolTipSummaryLabelTextStyle = value;
                if ((object)vdataToolTipSummaryLabelTextStylePrev != (object)this._dataToolTipSummaryLabelTextStyle)
                {
                    OnPropertyUpdated(DataToolTipSummaryLabelTextStylePropertyName, vdataToolTipSummaryLabelTextStylePrev, this._dataToolTipSummaryLabelTextStyle);
                }
            }
        }


        /// <summary>
        /// Units text for the summary, compared by string content: "kg" over "kg" is silent.
        /// </summary>
        public string DataToolTipSummaryUnitsText
        {
            get
            {
                return this._dataToolTipSummaryUnitsText;
            }
            set
            {
                var vdataToolTipSummaryUnitsTextPrev = this._dataToolTipSummaryUnitsText;
                this._dataToolTipSummaryUnitsText = value;
                if (vdataToolTipSummaryUnitsTextPrev != this._dataToolTipSummaryUnitsText)
                {
                    OnPropertyUpdated(DataToolTipSummaryUnitsTextPropertyName, vdataToolTipSummaryUnitsTextPrev, this._dataToolTipSummaryUnitsText);
                }
            }
        }


        /// <summary>
        /// Brush for the summary units text, following the same store-then-notify order as every
        /// property above.
        /// </summary>
        public global::System.Windows.Media.Brush DataToolTipSummaryUnitsTextColor
        {
            get
            {
                return this._dataToolTipSummaryUnitsTextColor;
            }
            set
            {
                var vdataToolTipSummaryUnitsTextColorPrev = this._dataToolTipSummaryUnitsTextColor;
                this._dataToolTipSummaryUnitsTextColor = value;
                if (vdataToolTipSummaryUnitsTextColorPrev != this._dataToolTipSummaryUnitsTextColor)
                {
                    OnPropertyUpdated(DataToolTipSummaryUnitsTextColorPropertyName, vdataToolTipSummaryUnitsTextColorPrev, this._dataToolTipSummaryUnitsTextColor);
                }
            }
        }


    }
}
