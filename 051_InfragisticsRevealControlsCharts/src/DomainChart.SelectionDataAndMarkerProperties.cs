using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Toolbar;


namespace Infragistics.Reveal.Controls.Charts
{
    
    
    /// <summary>
    /// Creates a Domain Chart.
    /// </summary>
    abstract partial class DomainChart : 
            IWidgetInternalObject,
            INotifyPropertyChanged,
            IDataLegendTarget,
            IToolbarTarget
    {
        /// <summary>
        /// The collection instance is fixed and exposed read-only. Callers edit its contents
        /// instead of replacing it.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        [BlazorAlwaysWriteback]
        public FilterExpressionCollection FilterExpressions { get { return _filterExpressions; } }

        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        [BlazorAlwaysWriteback]
        public FilterExpressionCollection HighlightFilterExpressions { get { return _highlightFilterExpressions; } }

        /// <summary>
        /// This is a fixed collection instance. Its contents change, but the reference itself never
        /// does.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public ChartSummaryDescriptionCollection SummaryDescriptions { get { return _summaryDescriptions; } }

        /// <summary>
        /// Gets or sets the <see cref="SeriesSelectionMode"/> enum member value which specifies the behavior for series item selection.
        /// </summary>
        [WidgetDefaultString("auto")]
        public SeriesSelectionMode SelectionMode
        {
            get
            {
                return _selectionMode;
            }
            set
            {
                SeriesSelectionMode old = _selectionMode;
                _selectionMode = value;
                // The update is raised only for a real change, so assigning the current mode again
                // is silent.
                if (old != _selectionMode)
                {
                    OnPropertyUpdated(SelectionModePropertyName, old, _selectionMode);
                }
            }

        }

        /// <summary>
        /// Gets or sets <see cref="SeriesSelectionMode"/> which specifies the behavior for series item focus.
        /// </summary>
        [WidgetDefaultString("auto")]
        public SeriesSelectionMode FocusMode
        {
            get
            {
                return _focusMode;
            }
            set
            {
                SeriesSelectionMode old = _focusMode;
                _focusMode = value;
                if (old != _focusMode)
                {
                    OnPropertyUpdated(FocusModePropertyName, old, _focusMode);
                }
            }
        }

        /// <summary>
        /// Gets or sets the brush used to fill selected series items.
        /// </summary>
        public Brush SelectionBrush
        {
            get
            {
                return _SelectionBrush;
            }
            set
            {
                Brush old = _SelectionBrush;
                _SelectionBrush = value;
                // Brushes are compared by reference. A different brush instance with the same
                // color still counts as a change.
                if (old != _SelectionBrush)
                {
                    OnPropertyUpdated(SelectionBrushPropertyName, old, _SelectionBrush);

                }
            }

        }

        /// <summary>
        /// Gets or sets the brush used to fill focused series items.
        /// </summary>
        public Brush FocusBrush
        {
            get
            {
                return _FocusBrush;
            }
            set
            {
                Brush old = _FocusBrush;
                _FocusBrush = value;
                if (old != _FocusBrush)
                {
                    OnPropertyUpdated(FocusBrushPropertyName, old, _FocusBrush);

                }
            }

        }

        /// <summary>
        /// Gets or sets the <see cref="SeriesSelectionBehavior"/> of the chart associated with interactions with series.
        /// </summary>
        [WidgetDefaultString("auto")]
        public SeriesSelectionBehavior SelectionBehavior
        {
            get
            {
                return _selectionBehavior;
            }
            set
            {
                SeriesSelectionBehavior old = _selectionBehavior;
                _selectionBehavior = value;
                if (old != _selectionBehavior)
                {
                    OnPropertyUpdated(SelectionBehaviorPropertyName, old, _selectionBehavior);

                }
            }
        }

        /// <summary>
        /// Gets a <see cref="ChartSelectedItemCollection"/> of items contained in the ItemsSource collection
        /// that are currently selected in Series or null if no series is currently selected.
        /// </summary>
        [JsonAPITreatAsCollection]
        [BlazorAlwaysWriteback]
        [WidgetDependencyProperty(false)]
        [TSTwoWayProperty(true, "SelectedSeriesItemsChanged", "CurrentItems", false)]
        [DontObfuscate]
        public ChartSelectedItemCollection SelectedSeriesItems
        {
            get
            {
                // Once a DataChart exists, its live selection is returned. Before that, the
                // collection stored in this object is returned.
                if (DataChart != null)
                    return DataChart.SelectedSeriesItems;
                return _initialSelectedSeriesItems;
            }
        }

        /// <summary>
        /// Gets a <see cref="ChartSelectedItemCollection"/> of items contained in the ItemsSource collection
        /// that are currently focused in Series or null if no series has focusd selection enabled.
        /// </summary>
        [JsonAPITreatAsCollection]
        [BlazorAlwaysWriteback]
        [WidgetDependencyProperty(false)]
        [TSTwoWayProperty(true, "FocusedSeriesItemsChanged", "CurrentItems", false)]
        [DontObfuscate]
        public ChartSelectedItemCollection FocusedSeriesItems
        {
            get
            {
                // Before a DataChart exists, this returns the locally held collection. After that,
                // it returns the chart's live focused items.
                if (DataChart != null)
                    return DataChart.FocusedSeriesItems;
                return _initialFocusedSeriesItems;
            }
        }

        /// <summary>
        /// Gets the sorting collection for items provided to this chart.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection InitialSortDescriptions
        {
            // These descriptions are rebuilt whenever InitialSorts changes, so direct edits to
            // them are lost on the next assignment of InitialSorts.
            get
            {
                return _initialSortDescriptions;
            }
        }

        /// <summary>
        /// Gets the sorting collection for groups object in the chart. The property only accepts list of column names and sort direction. It does not support display property values.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection InitialGroupSortDescriptions
        {
            // This list is rebuilt each time GroupSorts changes, which discards any entries added
            // directly.
            get
            {
                return _initialGroupSortDescriptions;
            }
        }

        /// <summary>
        /// Gets the grouping collection for items provided to this chart. The property only accepts list of column names without display names separated by comma. It does not support display property values.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public ChartSortDescriptionCollection InitialGroupDescriptions
        {
            // Assigning InitialGroups clears and repopulates this collection.
            get
            {
                return _initialGroupDescriptions;
            }
        }

        /// <summary>
        /// Gets a list of filter expressions initially provided to this chart.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public FilterExpressionCollection InitialFilterExpressions
        {
            // This holds at most one parsed expression taken from InitialFilter, and it is cleared
            // whenever that string changes.
            get
            {
                return _initialFilterExpressions;
            }
        }

        /// <summary>
        /// Gets a list of filter expressions initially provided to the highlighted item source.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public FilterExpressionCollection InitialHighlightFilterExpressions
        {
            // This is filled from InitialHighlightFilter and cleared whenever that string changes.
            get
            {
                return _initialHighlightFilterExpressions;
            }
        }

        /// <summary>
        /// Gets a list of summary expressions initially provided to this chart.
        /// </summary>
        [WidgetDependencyProperty(false)]
        [JsonAPITreatAsCollection]
        public ChartSummaryDescriptionCollection InitialSummaryDescriptions
        {
            // This is repopulated from InitialSummaries on every change to that string.
            get
            {
                return _initialSummaryDescriptions;
            }
        }


        /// <summary>
        /// Gets or sets the string describing sorting operations to be performed with the data.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Note: The property only accepts list of column names and sort direction. 
        /// It does not support display property values. For example:<br />
        /// <br />
        /// <code>[FirstName]Desc, [LastName], [Age]Desc</code>
        /// </i></para>
        /// </remarks>       
        public string InitialSorts
        {
            get
            {
                return _initialSorts;
            }
            set
            {
                string old = _initialSorts;
                _initialSorts = value;
                // A repeated assignment of an equal string skips reparsing, so the descriptions
                // are not duplicated. The string is still stored.
                if (old != value)
                {
                    // Clearing before the null check means setting null empties the initial sort
                    // descriptions instead of leaving the previous ones in place.
                    _initialSortDescriptions.Clear();
                    if (_initialSorts != null)
                    {
                        // Each parsed entry becomes one sort description in input order, so
                        // "[FirstName]Desc, [LastName]" yields two entries with FirstName first.
                        // The display argument is ignored.
                        _sortGroupParser.Parse(_initialSorts, (prop, sortDir, display) =>
                        {
                            _initialSortDescriptions.All.Add(new ChartSortDescription(prop, sortDir));
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the string describing the sorting array for groups object in the chart.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Note: The property only accepts list of column names and sort direction. It does not support display property values. For example:<br />
        /// <br /><code>[FirstName]Desc, [LastName], [Age]Desc</code></i></para>
        /// </remarks>
        public string GroupSorts
        {
            get
            {
                return _groupSorts;
            }
            set
            {
                string old = _groupSorts;
                _groupSorts = value;
                if (old != value)
                {
                    // The old group sort descriptions are discarded before parsing, so a new
                    // string replaces the list rather than appending to it.
                    _initialGroupSortDescriptions.Clear();
                    // Unlike InitialSorts and InitialGroups, there is no null check here, so a
                    // null value is passed straight to the parser.
                    _sortGroupParser.Parse(_groupSorts, (prop, sortDir, display) =>
                    {
                        // Group sort names are normalized to bracketed form, so "Age" becomes
                        // "[Age]" while "[Age]" is kept as is. This makes both spellings produce
                        // the same description.
                        if (!prop.StartsWith("["))
                        {
                            prop = "[" + prop + "]";
                        }
                        _initialGroupSortDescriptions.All.Add(new ChartSortDescription(prop, sortDir));
                    });
                }
            }
        }

        /// <summary>
        /// Gets or sets the string describing the grouping array for items.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Note: The property only accepts list of column names without display names separated by comma. It does not support display property values. For example:<br />
        /// <br />
        /// <code>FirstName, LastName, Age</code>
        /// </i></para>
        /// </remarks>
        public string InitialGroups 
        {
            get
            {
                return _initialGroups;
            }
            set
            {
                string old = _initialGroups;
                _initialGroups = value;
                // An unchanged string skips the clear and reparse, so the existing descriptions
                // are kept as they are.
                if (old != value)
                {
                    // Setting null or any new string first empties the group descriptions. Only a
                    // non-null value is parsed back in.
                    _initialGroupDescriptions.Clear();
                    if (_initialGroups != null)
                    {
                        // The sort direction parsed from each group entry is kept on the
                        // description even though the documented syntax lists only column names.
                        _sortGroupParser.Parse(_initialGroups, (prop, sortDir, display) =>
                        {
                            _initialGroupDescriptions.All.Add(new ChartSortDescription(prop, sortDir));
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the filtering string.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Notes:<br />
        /// 1. The property only accepts list of column names and filter values in predefined syntax.<br />
        /// 2. It does not support display property values.<br />
        /// <br />
        /// For example:<br />
        /// <code>([FirstName] like "*Smith") AND ([Age] between "25" and "35")</code>
        /// </i></para>
        /// </remarks>
        public string InitialFilter
        {
            get
            {
                return _initialFilter;
            }
            set
            {
                string old = _initialFilter;
                _initialFilter = value;
                // An equal string skips reparsing entirely, so no error event is raised a second
                // time for the same text.
                if (old != value)
                {
                    // The expressions are cleared before parsing, so a string that fails to parse
                    // leaves the collection empty, while InitialFilter still holds the rejected
                    // text.
                    _initialFilterExpressions.Clear();
                    if (value != null)
                    {
                        var filterParsingResult = FilterExpressionParsingHelper.GetFilterExpression(value);
                        // A parse result with any error text is rejected as a whole. No partial
                        // expression is added.
                        if (!string.IsNullOrEmpty(filterParsingResult.Errors))
                        {
                            // Errors are reported only through the FilterStringErrorsParsing
                            // event. With no subscriber, a bad filter string is dropped silently.
                            if (FilterStringErrorsParsing != null)
                                FilterStringErrorsParsing(this, new FilterStringErrorsParsingEventArgs { PropertyName = "InitialFilter", Errors = filterParsingResult.Errors });
                            // Returning here skips adding any expression. The property keeps the
                            // new string, so setting the same bad string again is ignored by the
                            // equality check above.
                            return;
                        }
                        else
                            _initialFilterExpressions.All.Add(filterParsingResult.Result);
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the  highlight filtering string.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Notes:<br />
        /// 1. The property only accepts list of column names and filter values in predefined syntax.<br />
        /// 2. It does not support display property values.<br />
        /// <br />
        /// For example:<br />
        /// <code>([FirstName] like "*Smith") AND ([Age] between "25" and "35")</code>
        /// </i></para>
        /// </remarks>
        public string InitialHighlightFilter
        {
            get
            {
                return _initialHighlightFilter;
            }
            set
            {
                string old = _initialHighlightFilter;
                _initialHighlightFilter = value;
                if (old != value)
                {
                    // As with InitialFilter, a failed parse leaves the highlight expressions empty
                    // while the property keeps the new string.
                    _initialHighlightFilterExpressions.Clear();
                    if (value != null)
                    {
                        var filterParsingResult = FilterExpressionParsingHelper.GetFilterExpression(value);
                        if (!string.IsNullOrEmpty(filterParsingResult.Errors))
                        {
                            // The reported PropertyName is "InitialFilter" even for this property,
                            // so handlers cannot tell from the name alone which of the two filters
                            // failed.
                            if (FilterStringErrorsParsing != null)
                                FilterStringErrorsParsing(this, new FilterStringErrorsParsingEventArgs { PropertyName = "InitialFilter", Errors = filterParsingResult.Errors });
                            return;
                        }
                        else
                            _initialHighlightFilterExpressions.All.Add(filterParsingResult.Result);
                    }
                }
            }
        }

        /// <summary>
        /// Occurs when there is an error while parsing a filter string.
        /// </summary>
        public event FilterStringErrorsParsingEventHandler FilterStringErrorsParsing;

        /// <summary>
        /// Gets or sets summaries as a string which can define the properties which will be summarized and the operation with which to summarize.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;"><i>
        /// Notes:<br />
        /// 1. The property only accepts list of column names, summary operand name and optional alias in predefined syntax.<br />
        /// 2. It does not support display property values.<br />
        /// <br />
        /// For example:<br />
        /// <code>[Column Name],Average|Alias = Average value</code>
        /// </i></para>
        /// </remarks>
        public string InitialSummaries
        {
            get
            {
                return _initialSummaries;
            }
            set
            {
                string old = _initialSummaries;
                _initialSummaries = value;
                // An unchanged string leaves the existing summary descriptions untouched.
                if (old != value)
                {
                    // The summaries are rebuilt from scratch on each change. Setting null leaves
                    // the collection empty.
                    _initialSummaryDescriptions.Clear();
                    if (_initialSummaries != null)
                    {
                        // Each parsed entry adds one description carrying its operation and
                        // optional alias. For example, "[Column Name],Average|Alias = Average
                        // value" yields one Average summary with that alias.
                        _summaryParser.Parse(_initialSummaries,
                            (prop, op, alias) => _initialSummaryDescriptions.All.Add(new ChartSummaryDescription(prop, op) { Alias = alias }));
                    }
                }
            }
        }
               

        /// <summary>
        /// Gets or sets the item source to use when creating and updating <see cref="Series"/>.
        /// </summary>
        [DontObfuscate]
        [TSWidgetMemberName("DataSource")]
        [TSSuppressWidgetMember]
        [WFWidgetMemberName("DataSource")]
        [JsonAPITreatAsRef]
        [JsonAPIRefAlternate("BaseDataSource")]
        public object ItemsSource
        {
            get
            {
                return _ItemsSource;
            }
            set
            {
                // The change is reported only when the reference differs. Reassigning the same
                // object raises no update, even if its contents have changed.
                object old = this.ItemsSource;
                if (old != value)
                {
                    _ItemsSource = value;
                    OnPropertyUpdated(ItemsSourcePropertyName, old, this.ItemsSource);
                }
            }
        }
        

        /// <summary>
        /// Gets the <see cref="ItemsSource"/> when it is actually being used to update the chart,
        /// this may be a copy of the original <see cref="ItemsSource"/>
        /// </summary>
        [DontObfuscate]
        [TSWidgetMemberName("ActualDataSource")]
        [TSSuppressWidgetMember]
        [JsonAPISuppressWidgetMember]
        [WFWidgetMemberName("ActualDataSource")]
        public object ActualItemsSource
        {
            get
            {
                return _ActualItemsSource;
            }
            // Only this assembly can set this value, so outside callers can only read the source
            // the chart is actually using.
            internal set
            {
                object old = this.ActualItemsSource;
                if (old != value)
                {
                    _ActualItemsSource = value;
                    OnPropertyUpdated(ActualItemsSourcePropertyName, old, this.ActualItemsSource);

                }
            }
        }

        /// <summary>
        /// Gets or sets the item source to use when creating and updating highlighted <see cref="Series"/>.
        /// </summary>       
        [DontObfuscate]
        [JsonAPITreatAsRef]
        [JsonAPIRefAlternate("BaseDataSource")]
        [WFWidgetMemberName("HighlightedDataSource")]
        [TSWidgetMemberName("highlightedDataSource")]
        public object HighlightedItemsSource
        {
            get
            {
                return _HighlightedItemsSource;
            }
            set
            {
                object old = this.HighlightedItemsSource;
                if (old != value)
                {
                    _HighlightedItemsSource = value;
                    OnPropertyUpdated(HighlightedItemsSourcePropertyName, old, this.HighlightedItemsSource);
                }
            }
        }

        /// <summary>
        /// Gets the <see cref="HighlightedItemsSource"/> when it is actually being used to update the chart,
        /// this may be a copy of the original <see cref="HighlightedItemsSource"/>
        /// </summary>
        [DontObfuscate]
        [TSWidgetMemberName("ActualHighlightedDataSource")]
        [TSSuppressWidgetMember]
        [JsonAPISuppressWidgetMember]
        [WFWidgetMemberName("ActualHighlightedDataSource")]
        public object ActualHighlightedItemsSource
        {
            get
            {
                return _ActualHighlightedItemsSource;
            }
            // Only this assembly can set this value, so outside callers can only read the
            // highlighted source the chart is actually using.
            internal set
            {
                object old = this.ActualHighlightedItemsSource;
                if (old != value)
                {
                    _ActualHighlightedItemsSource = value;
                    OnPropertyUpdated(ActualHighlightedItemsSourcePropertyName, old, this.ActualHighlightedItemsSource);

                }
            }
        }

        /// <summary>
        /// Gets or sets a comma-separated list of item property paths which should be included when creating item properties.
        /// </summary>
        /// <remarks>
        /// <para>Can also act as a way to provide explicit ordering of the properties created</para>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;">
        /// <i>Note: providing a value of null or empty string (the default) will
        /// mean that all properties will be included. Only one of <see cref="ExcludedProperties"/> and
        /// <see cref="IncludedProperties"/> should be used at a time.</i></para>
        /// </remarks>
        [TypeConverterAttribute(typeof(StringArrayConverter))]
        public string[] IncludedProperties
        {
            get
            {
                return _includedProperties;
            }
            set
            {
                string[] old = _includedProperties;
                _includedProperties = value;
                // This compares array references only. Assigning a new array with the same names
                // still reports a change, and editing the current array in place reports nothing.
                if (old != _includedProperties)
                {
                    OnPropertyUpdated(IncludedPropertiesPropertyName, old, _includedProperties);

                }
            }

        }

        /// <summary>
        /// Gets or sets a comma-separated list of property paths for item properties which should not be generated.
        /// </summary>
        /// <remarks>
        /// <para style="outline: #BCC0C7 solid 1px; display:block; background:#E8EAEB; padding:1em;">
        /// <i>Note: providing a value of null or empty string (the default) will mean that this property will be ignored.
        /// Only one of <see cref="ExcludedProperties"/> and <see cref="IncludedProperties"/> should be used at a time.</i></para>
        /// </remarks>
        [TypeConverterAttribute(typeof(StringArrayConverter))]
        public string[] ExcludedProperties
        {
            get
            {
                return _excludedProperties;
            }
            set
            {
                string[] old = _excludedProperties;
                _excludedProperties = value;
                // This is a reference comparison, so assigning a new array with the same contents
                // still raises an update.
                if (old != _excludedProperties)
                {
                    OnPropertyUpdated(ExcludedPropertiesPropertyName, old, _excludedProperties);

                }
            }
        }
        
        /// <summary>
        /// Gets or sets a collection of brushes used to fill series.
        /// </summary>
        [WFSuppressWidgetMember]
        [XamWrapperCreateDefaultValue]
        public BrushCollection Brushes 
        {
            get
            {
                return _Brushes;
            }
            set
            {
                BrushCollection old = this.Brushes;
                // Only replacing the collection raises an update. Adding or removing brushes in
                // the existing collection does not go through this setter.
                if (value != old)
                {
                    _Brushes = value;
                    OnPropertyUpdated(BrushesPropertyName, old, this.Brushes);

                }
            }
        }

        /// <summary>
        /// Gets or sets a collection of brushes used to draw series outlines.
        /// </summary>
        [WFSuppressWidgetMember]
        [XamWrapperCreateDefaultValue]
        public BrushCollection Outlines
        {
            get
            {
                return _Outlines;
            }
            set
            {
                BrushCollection old = this.Outlines;
                if (value != old)
                {
                    _Outlines = value;
                    OnPropertyUpdated(OutlinesPropertyName, old, this.Outlines);

                }
            }
        }

        /// <summary>
        /// Gets the brush collection which is being used for fills and is editable.
        /// </summary>
        [WFSuppressWidgetMember]
        [XamWrapperCreateDefaultValue]
        public BrushCollection ActualBrushes
        {
            get
            {
                return _ActualBrushes;
            }
            // Only this assembly can set this value. The setter reports a change only when a
            // different collection instance is assigned.
            internal set
            {
                BrushCollection old = _ActualBrushes;
                if (value != old)
                {
                    _ActualBrushes = value;
                    OnPropertyUpdated(ActualBrushesPropertyName, old, this.ActualBrushes);

                }
            }
        }


        /// <summary>
        /// Gets the brush collection which is being used for outlines and is editable.
        /// </summary>
        [WFSuppressWidgetMember]
        [XamWrapperCreateDefaultValue]
        public BrushCollection ActualOutlines
        {
            get
            {
                return _ActualOutlines;
            }
            // Unlike ActualBrushes, this setter is public, so outside code can replace the outline
            // collection directly.
            set
            {
                BrushCollection old = _ActualOutlines;
                if (value != old)
                {
                    _ActualOutlines = value;
                    OnPropertyUpdated(ActualOutlinesPropertyName, old, this.ActualOutlines);

                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Legend"/> that describes this chart.
        /// </summary>
        [DontObfuscate]
        [TSSuppressWidgetMember]
        [JsonAPITreatAsRef]
        public LegendBase Legend
        {
            get { return _Legend; }
            set
            {
                LegendBase old = this.Legend;
                if (value != old)
                {
                    _Legend = value;
                    OnPropertyUpdated(LegendPropertyName, old, this.Legend);

                }
            }
        }
        
        /// <summary>
        /// Gets or sets a value indicating whether or not horizontal zooming is enabled.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public virtual bool IsHorizontalZoomEnabled
        {
            get { return _IsHorizontalZoomEnabled; }
            set
            {
                bool old = this.IsHorizontalZoomEnabled;
                if (value != old)
                {
                    _IsHorizontalZoomEnabled = value;
                    OnPropertyUpdated(IsHorizontalZoomEnabledPropertyName, old, this.IsHorizontalZoomEnabled);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether or not vertical zooming is enabled.
        /// </summary>
        [WidgetDefaultBoolean(true)]
        public virtual bool IsVerticalZoomEnabled
        {
            get { return _IsVerticalZoomEnabled; }
            set
            {
                bool old = this.IsVerticalZoomEnabled;
                if (value != old)
                {
                    _IsVerticalZoomEnabled = value;
                    OnPropertyUpdated(IsVerticalZoomEnabledPropertyName, old, this.IsVerticalZoomEnabled);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating mock data should be displayed.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public virtual bool ShouldDisplayMockData
        {
            get { return _ShouldDisplayMockData; }
            set
            {
                bool old = this.ShouldDisplayMockData;
                if (value != old)
                {
                    _ShouldDisplayMockData = value;
                    OnPropertyUpdated(ShouldDisplayMockDataPropertyName, old, this.ShouldDisplayMockData);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating mock data should be displayed in as a skeleton.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public virtual bool ShouldUseSkeletonStyleForMockData
        {
            get { return _ShouldUseSkeletonStyleForMockData; }
            set
            {
                bool old = this.ShouldUseSkeletonStyleForMockData;
                if (value != old)
                {
                    _ShouldUseSkeletonStyleForMockData = value;
                    OnPropertyUpdated(ShouldUseSkeletonStyleForMockDataPropertyName, old, this.ShouldUseSkeletonStyleForMockData);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether highlighted values should be hidden or displayed.
        /// </summary>
        [WidgetDefaultString("hidden")]
        public virtual SeriesHighlightedValuesDisplayMode HighlightedValuesDisplayMode
        {
            get { return _HighlightedValuesDisplayMode; }
            set
            {
                SeriesHighlightedValuesDisplayMode old = this.HighlightedValuesDisplayMode;
                if (value != old)
                {
                    _HighlightedValuesDisplayMode = value;
                    OnPropertyUpdated(HighlightedValuesDisplayModePropertyName, old, this.HighlightedValuesDisplayMode);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether series should highlight themselves when the mouse hovers them.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public virtual bool IsSeriesHighlightingEnabled
        {
            get { return _IsSeriesHighlightingEnabled; }
            set
            {
                bool old = this.IsSeriesHighlightingEnabled;
                if (value != old)
                {
                    _IsSeriesHighlightingEnabled = value;
                    OnPropertyUpdated(IsSeriesHighlightingEnabledPropertyName, old, this.IsSeriesHighlightingEnabled);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether highlighted legend item should hide or display extra legend items also
        /// present in regular series.
        /// </summary>
        [WidgetDefaultString("visible")]
        public virtual Visibility HighlightedLegendItemVisibility
        {
            get { return _HighlightedLegendItemVisibility; }
            set
            {
                Visibility old = this.HighlightedLegendItemVisibility;
                if (value != old)
                {
                    _HighlightedLegendItemVisibility = value;
                    OnPropertyUpdated(HighlightedLegendItemVisibilityPropertyName, old, this.HighlightedLegendItemVisibility);
                }
            }
        }

        /// <summary>
        /// Gets or sets the window rectangle which represents the current zoom rectangle of the chart.
        /// </summary>
        public Rect WindowRect
        {
            get { return _WindowRect; }
            set
            {
                Rect old = this.WindowRect;
                // Rect != compares by value, so assigning an equal rectangle raises no update.
                if (value != old)
                {
                    _WindowRect = value;
                    OnPropertyUpdated(WindowRectPropertyName, old, this.WindowRect);
                }
            }
        }

        /// <summary>
        /// Gets the view port which represents the source rectangle being shown by the contents of this chart.
        /// </summary>
        public Rect Viewport
        {
            get
            {
                // With no DataChart there is nothing on screen, so Rect.Empty is returned instead
                // of a viewport.
                if (DataChart == null)
                    return Rect.Empty;
                return DataChart.ViewportRect;
            }
        }        

        /// <summary>
        /// Gets or sets the title of the chart.
        /// </summary>
        [TSWidgetMemberName("chartTitle")]
        public string Title
        {
            get
            {
                return _Title;
            }
            set
            {
                string old = Title;
                // Strings compare by value here, so an equal title does not raise an update. Null
                // and empty are treated as different values.
                if (value != old)
                {
                    _Title = value;
                    OnPropertyUpdated(TitlePropertyName, old, Title);
                }
            }
        }

        /// <summary>
        /// Gets or sets the subtitle of the chart.
        /// </summary>
        public string Subtitle
        {
            get
            {
                return _Subtitle;
            }
            set
            {
                string old = Subtitle;
                if (value != old)
                {
                    _Subtitle = value;
                    OnPropertyUpdated(SubtitlePropertyName, old, Subtitle);
                }
            }
        }

        /// <summary>
        /// Gets or sets the alignment of the title in relation to the chart.
        /// </summary>
        [WidgetDefaultString("center")]
        public HorizontalAlignment TitleAlignment
        {
            get
            {
                return _TitleAlignment;
            }
            set
            {
                HorizontalAlignment old = this.TitleAlignment;
                if (old != value)
                {
                    _TitleAlignment = value;
                    OnPropertyUpdated(TitleAlignmentPropertyName,old, this.TitleAlignment);
                }
            }
        }


        /// <summary>
        /// Gets or sets the alignment of the subtitle in relation to the title of the chart.
        /// </summary>
        [WidgetDefaultString("center")]
        public HorizontalAlignment SubtitleAlignment
        {
            get
            {
                return _SubtitleAlignment;
            }
            set
            {
                HorizontalAlignment old = this.SubtitleAlignment;
                if (old != value)
                {
                    _SubtitleAlignment = value;
                    OnPropertyUpdated(SubtitleAlignmentPropertyName,old, this.SubtitleAlignment);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value describing how missing values should be handled - linear interpolated, or plotted as zeros.
        /// </summary>
        [WidgetDefaultString("linearInterpolate")]
        public UnknownValuePlotting UnknownValuePlotting
        {
            get
            {
                return _UnknownValuePlotting;
            }
            set
            {
                UnknownValuePlotting existing = this.UnknownValuePlotting;
                if (value != existing)
                {
                    _UnknownValuePlotting = value;
                    OnPropertyUpdated(UnknownValuePlottingPropertyName, existing, this.UnknownValuePlotting);
                }
            }
        }

        /// <summary>
        /// Gets or sets The resolution to use in drawing a non-highlighted series (and a suitable default for a highlighted series).
        /// </summary>
        /// <remarks>
        /// <para>
        /// The resolution describes how many pixels (in device independent units) to sub divide a single pixel into for vertical resolution. 
        /// For example a resolution of 2, and a pixel size of 20x20 would mean as much as a 40x40 pointer resolution.
        /// </para>
        /// </remarks>
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public virtual double Resolution
        {
            get
            {
                return _Resolution;
            }
            set
            {
                double existing = Resolution;
                // The default is NaN, and NaN != NaN is true. Assigning NaN while the value is
                // already NaN still stores it and raises an update.
                if (value != existing)
                {
                    _Resolution = value;
                    OnPropertyUpdated(ResolutionPropertyName, existing, Resolution);
                }
            }
        }

        /// <summary>
        /// Gets or sets the thickness in pixels to be used to draw series.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        [TreatAsDP]
        public double Thickness
        {
            get
            {
                return this._Thickness;
            }
            set
            {
                double existing = this.Thickness;
                // Because NaN is never equal to itself, setting NaN over a NaN thickness raises an
                // update on every assignment.
                if (value != existing)
                {
                    _Thickness = value;
                    OnPropertyUpdated(ThicknessPropertyName, existing, this.Thickness);
                }
            }
        }

        /// <summary>
        /// Gets or sets the mode used to draw non-highlighted series outlines, defaulting to Auto.
        /// </summary>
        [WidgetDefaultString("auto")]
        public SeriesOutlineMode OutlineMode
        {
            get
            {
                return _OutlineMode;
            }
            set
            {                
                SeriesOutlineMode existing = OutlineMode;
                if (value != existing)
                {
                    _OutlineMode = value;
                    OnPropertyUpdated(OutlineModePropertyName, existing, OutlineMode);
                }
            }
        }

        /// <summary>
        /// Gets or sets the mode used to draw non-highlighted series marker outlines, defaulting to Auto.
        /// </summary>
        [WidgetDefaultString("auto")]
        public MarkerOutlineMode MarkerOutlineMode
        {
            get
            {
                return _MarkerOutlineMode;
            }
            set
            {
                MarkerOutlineMode existing = this.MarkerOutlineMode;
                if (value != existing)
                {
                    _MarkerOutlineMode = value;
                    OnPropertyUpdated(MarkerOutlineModePropertyName, existing, this.MarkerOutlineMode);
                }
            }
        }     

        /// <summary>
        /// Gets or sets the mode to use in determining what sort of coloring/brushes/palettes are used for markers.
        /// </summary>
        [WidgetDefaultString("auto")]
        public MarkerFillMode MarkerFillMode
        {
            get
            {
                return _MarkerFillMode;
            }
            set
            {
                MarkerFillMode existing = this.MarkerFillMode;
                if (value != existing)
                {
                    _MarkerFillMode = value;
                    OnPropertyUpdated(MarkerFillModePropertyName, existing, this.MarkerFillMode);
                }
            }
        }
        
        

        /// <summary>
        /// Gets or sets the opacity to use on the marker fills when <see cref="MarkerFillMode"/> is Auto or PaletteWithAutoOpacity.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double MarkerFillOpacity
        {
            get
            {
                return _MarkerFillOpacity;
            }
            set
            {
                double existing = MarkerFillOpacity;
                // With a NaN default, assigning NaN again always counts as a change and raises an
                // update.
                if (value != existing)
                {
                    _MarkerFillOpacity = value;
                    OnPropertyUpdated(MarkerFillOpacityPropertyName, existing, MarkerFillOpacity);
                }
            }
        }

        /// <summary>
        /// Gets or sets the thickness of the marker used when drawing markers as vector strokes.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double MarkerThickness
        {
            get
            {
                return _MarkerThickness;
            }
            set
            {
                double existing = MarkerThickness;
                // NaN never equals itself, so repeating a NaN assignment raises the update each
                // time.
                if (value != existing)
                {
                    _MarkerThickness = value;
                    OnPropertyUpdated(MarkerThicknessPropertyName, existing, MarkerThickness);
                }
            }
        }

        /// <summary>
        /// Gets or sets the marker type collection to be used by series.
        /// </summary>
        [WFSuppressWidgetMember]
        [JsonAPITreatAsCollection]
        public MarkerTypeCollection MarkerTypes 
        {
            get
            {
                return _MarkerTypes;
            }
            set
            {
                MarkerTypeCollection existing = this.MarkerTypes;
                // This compares references only, so changes made to the current collection's
                // contents are not reported through this setter.
                if (value != existing)
                {
                    _MarkerTypes = value;
                    OnPropertyUpdated(MarkerTypesPropertyName,existing, this.MarkerTypes);
                }
            }
        }     

        /// <summary>
        /// Gets or sets a value describing whether single or multiple markers types are used by the chart.
        /// </summary>
        [WidgetDefaultString("circle")]
        public MarkerAutomaticBehavior MarkerAutomaticBehavior
        {
            get
            {
                return _MarkerAutomaticBehavior;
            }
            set
            {
                MarkerAutomaticBehavior existing = this.MarkerAutomaticBehavior;
                if (value != existing)
                {
                    _MarkerAutomaticBehavior = value;
                    OnPropertyUpdated(MarkerAutomaticBehaviorPropertyName, existing, this.MarkerAutomaticBehavior);
                }
            }
        }       

        /// <summary>
        /// Gets or sets the brushes used to fill markers.
        /// </summary>
        [XamWrapperCreateDefaultValue]
        [WFSuppressWidgetMember]
        public BrushCollection MarkerBrushes
        {
            get
            {
                return _MarkerBrushes;
            }
            set
            {
                BrushCollection existing = MarkerBrushes;
                if (value != existing)
                {
                    _MarkerBrushes = value;
                    OnPropertyUpdated(MarkerBrushesPropertyName, existing, MarkerBrushes);
                }
            }
        }    


        /// <summary>
        /// Gets or sets the brushes used to draw marker outlines.
        /// </summary>
        [XamWrapperCreateDefaultValue]
        [WFSuppressWidgetMember]
        public BrushCollection MarkerOutlines
        {
            get
            {
                return _MarkerOutlines;
            }
            set
            {
                BrushCollection existing = MarkerOutlines;
                // Here object.Equals is used rather than the != operator used by the other brush
                // collection setters. Any Equals override on the collection type therefore decides
                // whether an update is raised.
                if (!object.Equals(value, existing))
                {
                    _MarkerOutlines = value;
                    OnPropertyUpdated(MarkerOutlinesPropertyName, existing, MarkerOutlines);
                }
            }
        }

        /// <summary>
        /// Gets or sets the max count of markers to display before using <see cref="MarkerType.None"/>.
        /// </summary>
        [WidgetDefaultNumber(400)]
        public int MarkerMaxCount
        {
            get
            {
                return _MarkerMaxCount;
            }
            set
            {
                int existingValue = _MarkerMaxCount;
                // No range check is applied. Any int, including zero or a negative number, is
                // stored and reported.
                if (value != existingValue)
                {
                    _MarkerMaxCount = value;
                    OnPropertyUpdated(MarkerMaxCountPropertyName, existingValue, _MarkerMaxCount);
                }
            }
        }        

        /// <summary>
        /// Gets or sets the opacity to fill series with in sequence and 100% stacked spots by default.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double AreaFillOpacity
        {
            get
            {
                return _AreaFillOpacity;
            }
            set
            {
                double existing = AreaFillOpacity;
                // The default is NaN, and NaN compares unequal to itself, so setting NaN again is
                // reported as a change.
                if (value != existing)
                {
                    _AreaFillOpacity = value;
                    OnPropertyUpdated(AreaFillOpacityPropertyName, existing, AreaFillOpacity);
                }
            }
        }
        
    }
}
