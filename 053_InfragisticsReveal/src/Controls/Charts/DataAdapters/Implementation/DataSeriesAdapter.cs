/*
 * Turns an arbitrary items source into a list of chart data series by running an ordered set of
 * rules over it. Refresh clears the in-use marks on cached providers and gets a provider for
 * ItemsSource: a simple one, an aggregated one when sort, group, filter or summary descriptions
 * are present, or a flattened one when post-sorting or highlighting is needed. It pushes that
 * provider into a run context and lets each rule evaluate it, and rules may descend into
 * sub-collections through RecurseRules. The resulting series are pruned of unsupported types and
 * duplicate paths, then synced in place into DataSeries, and providers not used during the run are
 * released and dropped from the cache. Property setters, rule edits, description-collection
 * changes, provider schema changes and provider item notifications all lead back to Refresh.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using Infragistics.Reveal.Controls.Charts.DataAdapters.Rules;
using Infragistics.Shared;
using Infragistics.Reveal.Controls.Charts.DataAdapters.Analysis;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation;
using System.Collections;
using System.Collections.Specialized;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Implementation
{
    /// <summary>
    /// This class represents a collection data source that will be manipulated and analyzed by one or more DataSeriesAdapters.
    /// </summary>
    [DontObfuscate]
    [Widget]
    [TSIgnore]
    [JAVAWidget]
    [SwiftWidget]
    [TSClientName("DataSeriesAdapterImplementation")]
    [JSClientName("DataSeriesAdapterImplementation")]
    internal class DataSeriesAdapter : INotifyPropertyChanged
	{
        #region Constructor and supporting code for collections
        /// <summary>
        /// Creates an instance of a DataSeriesAdapter.
        /// </summary>
        public DataSeriesAdapter()
        {
            // The six description collections are created first because GetProvider later links
            // them one-way into the descriptions of each provider's data source.
            _sortDescriptions = new SortDescriptionCollection();
            _groupDescriptions = new SortDescriptionCollection();
            _summaryDescriptions = new SummaryDescriptionCollection();
            _filterExpressions = new FilterExpressionCollection();
            _highlightFilterExpressions = new FilterExpressionCollection();
            _postSortDescriptions = new SortDescriptionCollection();

            // Every collection reports changes to _dsListener, which refreshes only when the kind
            // of provider needed changes, not on every edit.
            _sortDescriptions.AddListener(_dsListener);
            _groupDescriptions.AddListener(_dsListener);
            _summaryDescriptions.AddListener(_dsListener);
            _filterExpressions.AddListener(_dsListener);
            _highlightFilterExpressions.AddListener(_dsListener);
            _postSortDescriptions.AddListener(_dsListener);

            // Rules and DataSeries must exist before PopulateDefaultRules runs. The
            // CollectionChanged handler is attached only after the defaults are added, so those
            // three Add calls do not each trigger a Refresh.
            this.Rules = new DataSeriesAdapterRuleCollection();
            this.DataSeries = new DataSeriesCollection();
                        
            this.PopulateDefaultRules(this.Rules);
            this.Rules.CollectionChanged += Rules_CollectionChanged;
        }

        /// <summary>
        /// Used to retrieve strings to localize strings used in DataSeries.
        /// </summary>
        internal Func<string, string> Localizer
        {
            // May be null, in which case Localize returns the default string for every id.
            get;
            set;
        }

        /// <summary>
        /// Localizes a string by using a passed in id.
        /// If no id is specified or if the localizer doesn't return a string, method will return defaultString
        /// </summary>
        /// <param name="localizationId">id to try to localize</param>
        /// <param name="defaultString">Default string if we can't localize the string id passed in</param>
        /// <returns>Localized string</returns>
        internal string Localize(string localizationId, string defaultString)
        {
            // Starting from an empty string means that a missing localizer, or one that returns
            // null or empty for the id, falls through to defaultString. For example, if the
            // localizer returns "" for "X", the call returns defaultString.
            string value = string.Empty;

            if(Localizer != null)
            {
                value = Localizer(localizationId);
            }

            if(string.IsNullOrEmpty(value) == true)
            {
                return defaultString;
            }

            return value;
        }

        /// <summary>
        /// Creates the default rules that are used to analyze the DataSeries Collection
        /// </summary>
        /// <param name="rules"></param>
        private void PopulateDefaultRules(DataSeriesAdapterRuleCollection rules)
        {
            // Rules run in the order they are added, and ResolvePrimaryAxisLabel keeps the
            // earliest of several rules with equal Priority, so this order matters.
            rules.Add(new SimpleCategorySeriesRule());
            rules.Add(new SimpleScatterSeriesRule());
            rules.Add(new SubCollectionsRule());

        }

        #endregion // Constructor and supporting code for collections

        /// <summary>
        /// Any change to the rule collection regenerates the series immediately.
        /// </summary>
        [UnownedAttribute]
        void Rules_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            Refresh();
        }
        #region Internal Stuff

        #region Public Events implementation

        /// <summary>
        /// Raised when an when a PropertyChange takes place in DataSeriesAdapter.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        #endregion //Public Events implementation

        #region Properties

        #region ItemsSource

        /// <summary>
        /// Identifies the ItemsSource dependency property.
        /// </summary>
        internal const string ItemsSourcePropertyName = "ItemsSource";

        /// <summary>
        /// Hidden storage for ItemsSource property.
        /// </summary>
        private object _itemsSource;

        /// <summary>
        /// The DataSource (to be analyzed) for this adapter.
        /// </summary>
        [JAVASuppressWidgetMemberAttribute]
        public object ItemsSource
        {
            get { return _itemsSource; }
            set
            {
                // The comparison is by reference, so assigning the same object again neither
                // raises PropertyChanged nor refreshes.
                var oldValue = _itemsSource;
                _itemsSource = value;
                if (oldValue != _itemsSource)
                {
                    OnPropertyUpdated(ItemsSourcePropertyName, oldValue, _itemsSource);
                }
            }
        }
        #endregion // ItemsSource

        #region SupportedSeriesTypes

        /// <summary>
        /// Identifies the SupportedSeriesTypes dependency property.
        /// </summary>
        internal const string SupportedSeriesTypesPropertyName = "SupportedSeriesTypes";

        /// <summary>
        /// Hidden storage for SupportedSeriesTypes property.
        /// </summary>
        private DataSeriesType[ ] _supportedSeriesTypes;

        /// <summary>
        /// Defines what kinds of DataSeries are appropriate (the adapter will try to generate a set of the supported series.)
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// If this property is set to null, all possible adapters will be generated based on the data.
        /// Setting it to a set of specific adapters will restrict the results to those types.
        /// If the property is set to a value such that no data series types are included, the adapter will generate no data series.
        /// </para>
        /// </remarks>
        [SwiftSuppressWidgetMemberAttribute]
        public DataSeriesType[ ] SupportedSeriesTypes
        {
            get { return _supportedSeriesTypes; }
            set
            {
                // Null means RemoveUnsupported keeps every series, while an empty array removes
                // them all. Arrays are compared by reference, so editing the elements of the
                // current array triggers no Refresh; assign a new array instead.
                var oldValue = _supportedSeriesTypes;
                _supportedSeriesTypes = value;
                if (oldValue != _supportedSeriesTypes)
                {
                    OnPropertyUpdated(SupportedSeriesTypesPropertyName, oldValue, _supportedSeriesTypes);
                }
            }
        }
        #endregion // SupportedSeriesTypes

        #region "IncludedProperties" Dependency Property

        /// <summary>
        /// Identifies the IncludedProperties dependency property.
        /// </summary>
        internal const string IncludedPropertiesPropertyName = "IncludedProperties";

        /// <summary>
        /// Hidden storage for IncludedProperties property.
        /// </summary>
        private string[ ] _includedProperties;

        /// <summary>
        /// This optional property can be used if you wish to manually limit the properties the analysis should concern itself with.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Setting this property to an array of strings containing field names that should be
        /// incorporated into the analysis.
        /// </para>
        /// </remarks>
        public string[ ] IncludedProperties
        {
            get { return _includedProperties; }
            set
            {
                // Assigning a different array reference refreshes the series. Changing elements of
                // the array already assigned does not.
                var oldValue = _includedProperties;
                _includedProperties = value;
                if (oldValue != _includedProperties)
                {
                    OnPropertyUpdated(IncludedPropertiesPropertyName, oldValue, _includedProperties);
                }
            }
        }
        #endregion // Included Properties

        #region "ExcludedProperties" Dependency Property

        /// <summary>
        /// Identifies the ExcludedProperties dependency property.
        /// </summary>
        internal const string ExcludedPropertiesPropertyName = "ExcludedProperties";

        /// <summary>
        /// Hidden storage for ExcludedProperties property.
        /// </summary>
        private string[ ] _excludedProperties;
        /// <summary>
        /// This optional property can be used if you wish to manually limit the properties the analysis should concern itself with.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Setting this property to an array of strings containing field names that should be
        /// excluded from the analysis.
        /// </para>
        /// </remarks>
        public string[ ] ExcludedProperties
        {
            get { return _excludedProperties; }
            set
            {
                // As with IncludedProperties, only a new array reference triggers a Refresh.
                var oldValue = _excludedProperties;
                _excludedProperties = value;
                if (oldValue != _excludedProperties)
                {
                    OnPropertyUpdated(ExcludedPropertiesPropertyName, oldValue, _excludedProperties);
                }
            }
        }
        #endregion // Excluded Properties

        #region SortDescriptions

        /// <summary>
        /// Hidden storage for SortDescriptions
        /// </summary>
        private SortDescriptionCollection _sortDescriptions;

        /// <summary>
        /// Descriptions of optional sorting on the source DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public SortDescriptionCollection SortDescriptions
        {
            // Linked one-way into the sort descriptions of every aggregated provider's data
            // source, and of the highlighting clone, so later edits flow into them.
            get { return _sortDescriptions; }
        }
        #endregion // SortDescriptions

        #region PostSortDescriptions

        /// <summary>
        /// Hidden storage for PostSortDescriptions
        /// </summary>
        private SortDescriptionCollection _postSortDescriptions;

        /// <summary>
        /// Descriptions of optional sorting on the flattened DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public SortDescriptionCollection PostSortDescriptions
        {
            // Linked only into the flattened provider built by MakeFlat. It has any effect on
            // provider choice only while GroupDescriptions is non-empty as well (see
            // RequiresPostSort).
            get { return _postSortDescriptions; }
        }
        #endregion // PostSortDescriptions

        #region GroupDescriptions

        /// <summary>
        /// Hidden storage for GroupDescriptions
        /// </summary>
        private SortDescriptionCollection _groupDescriptions;

        /// <summary>
        /// Descriptions of optional grouping on the source DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public SortDescriptionCollection GroupDescriptions
        {
            get { return _groupDescriptions; }
        }
        #endregion // GroupDescriptions

        #region FilterExpressions

        /// <summary>
        /// Hidden storage for FilterExpressions
        /// </summary>
        private FilterExpressionCollection _filterExpressions;

        /// <summary>
        /// Filter expressions to be applied to the source DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public FilterExpressionCollection FilterExpressions
        {
            // Linked into the aggregated provider's data source, and counted by NeedsDataSource.
            get { return _filterExpressions; }
        }
        #endregion // FilterExpressions

        #region HighlightFilterExpressions

        /// <summary>
        /// Hidden storage for HighlightFilterExpressions
        /// </summary>
        private FilterExpressionCollection _highlightFilterExpressions;

        /// <summary>
        /// Highlighting filter expressions to be applied to the source DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public FilterExpressionCollection HighlightFilterExpressions
        {
            // A non-empty collection forces a flattened provider and the highlighting join built
            // in GetHighlightedData. Its expressions are linked into the filters of the cloned
            // data source, not the main one.
            get { return _highlightFilterExpressions; }
        }
        #endregion // HighlightFilterExpressions

        #region SummaryDescriptions

        /// <summary>
        /// Hidden storage for SummaryDescriptions
        /// </summary>
        private SummaryDescriptionCollection _summaryDescriptions;

        /// <summary>
        /// Descriptions of required aggregates (min/max/median/etc.) to be generated for the source DataSource.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public SummaryDescriptionCollection SummaryDescriptions
        {
            get { return _summaryDescriptions; }
        }
        #endregion // SummaryDescriptions

        #region Rules

        /// <summary>
        /// An ordered collection of "Rules" that the system will use to generate DataSeries from source data.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public DataSeriesAdapterRuleCollection Rules
        {
            // Private setter: the collection instance is fixed at construction, and callers edit
            // its contents instead.
            get;
            private set;
        }

        #endregion // Rules

        #region DataSeries

        /// <summary>
        /// A collection of DataSeries that were generated by this adapter.
        /// The collection is updated when the Refresh() method is called.
        /// </summary>
        [SuppressWidgetMemberAttribute]
        public DataSeriesCollection DataSeries
        {
            // SyncDataSeries edits this collection in place, so listeners see individual inserts
            // and removals rather than a replaced collection.
            get;
            private set;
        }
        #endregion // DataSeries

        #endregion

        #region Supporting Events and Methods

        /// <summary>
        /// Raises a PropertyChanged event whenever a dependency property changes, or when informed of a change to an undedpredancy property.
        /// </summary>
        /// <param name="propertyName"></param>
        /// <param name="oldValue"></param>
        /// <param name="newValue"></param>
        protected void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            // The override runs first, so any Refresh caused by the change has already rebuilt
            // DataSeries before PropertyChanged listeners are notified.
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }


        /// <summary>
        /// Allows derived classes to intercept and respond to "PropertyUpdated" events resulting from changes to either dependency properties, or properties affected by them.
        /// </summary>
        /// <param name="propertyName"></param>
        /// <param name="oldValue"></param>
        /// <param name="newValue"></param>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            // Each of the four analysis inputs triggers a full Refresh. Any other name falls
            // through with no action.
            switch (propertyName)
            {
                case ItemsSourcePropertyName:
                {
                    this.Refresh();
                    break;
                }

                case SupportedSeriesTypesPropertyName:
                {
                    this.Refresh();
                    break;
                }

                case IncludedPropertiesPropertyName:
                {
                    this.Refresh();
                    break;
                }

                case ExcludedPropertiesPropertyName:
                {
                    this.Refresh();
                    break;
                }

                default :
                {
                    break;
                }
            }
        }
        #endregion // Events and Event Handlers

        /// <summary>
        /// Set for the span of Refresh so that Provider_SchemaChanged ignores schema events raised
        /// while providers are being built and flushed.
        /// </summary>
        bool _duringRefresh = false;

        /// <summary>
        /// Analyzes the source data prescribed for the instance and regenerates the list of DataSeries objects.
        /// </summary>
        public void Refresh()
        {
            // The order of steps matters. Usage marks are cleared first, then GetProvider,
            // CacheProvider and any RecurseRules calls made by the rules mark the providers they
            // touch. Only after the series are updated does ClearUnusedProviders destroy whatever
            // was left unmarked.
            _duringRefresh = true; 
            this.ResetProviderUsage();

            DataSeriesAdapterRunContext context = new DataSeriesAdapterRunContext(this);
            DataSeriesAdapterProviderInfo dataSourceInfo = this.GetProvider(this.ItemsSource, true);
            // The root is cached with no parent and no sub-path listening, so it gets only the
            // schema-change handler. When GetProvider returned an entry that was already cached,
            // this call does nothing; a null ItemsSource is never cached.
            this.CacheProvider(this.ItemsSource, dataSourceInfo, null, false);

            // A highlighting entry, null when there is none, is pushed even at the root so the
            // data-source and highlighting stacks stay at the same depth; RecurseRules pops both
            // together.
            context.PushDataSource(dataSourceInfo.Provider);

            if(dataSourceInfo.HighlightingProvider != null)
            {
                context.PushHighlightingDataSource(dataSourceInfo.HighlightingProvider);
            }
            else
            {
                context.PushHighlightingDataSource(null);
            }

            // Rules add candidate series to the context and may recurse into sub-sources, which
            // marks their providers in use.
            this.RunRules(context);

            // Trims the context's series and copies the result into DataSeries.
            this.UpdateDataSeries(context);

            // Must follow RunRules; running it earlier would destroy sub-source providers that the
            // rules were about to reuse.
            this.ClearUnusedProviders();

            _duringRefresh = false; 
        }

        /// <summary>
        /// Fills labelProperties with every string any rule reports as a primary-axis label, and
        /// valueProperties with every other schema property. Each is paired with its
        /// camel-case-expanded display text. Unlike Refresh, it neither caches the provider nor
        /// touches usage marks. For a schema of Country and Total where a rule reports Country,
        /// Country goes to labels and Total to values.
        /// </summary>
        internal void LoadProperties(HashSet<Tuple<string, string>> labelProperties, HashSet<Tuple<string, string>> valueProperties)
        {
            DataSeriesAdapterRunContext context = new DataSeriesAdapterRunContext(this);
            DataSeriesAdapterProviderInfo dataSourceInfo = this.GetProvider(this.ItemsSource, true);
            context.PushDataSource(dataSourceInfo.Provider);

            labelProperties.Clear();
            HashSet<string> allLabelProperties = new HashSet<string>();
            for(int i = 0; i < Rules.Count; i++)
            {
                // Null arrays and null entries are skipped. Because tuples compare by value, a
                // label reported by several rules appears once.
                string[] currentProperties = this.Rules[i].GetPrimaryAxisLabelsStrings(context);

                if (currentProperties != null)
                {
                    foreach (string str in currentProperties)
                    {
                        if (str != null)
                        {
                            allLabelProperties.Add(str);
                            labelProperties.Add(new Tuple<string, string>(str, context.Analyzer.ExpandCamelCasedWords(str)));
                        }
                    }
                }
            }

            valueProperties.Clear();
            // Needs a provider with a non-null ActualSchema. The membership test uses the raw
            // names, so display text plays no part in the split.
            foreach(string propName in dataSourceInfo.Provider.ActualSchema.PropertyNames)
            {
                if (!allLabelProperties.Contains(propName))
                {
                    valueProperties.Add(new Tuple<string, string>(propName, context.Analyzer.ExpandCamelCasedWords(propName)));
                }
            } 
        }

        /// <summary>
        /// Clears every cached entry's InUse flag. Entries that are not marked again during this
        /// run are destroyed at its end.
        /// </summary>
        private void ResetProviderUsage()
        {
            foreach (object key in _cachedProviders.Keys)
            {
                _cachedProviders[key].InUse = false;
            }
        }

        private void ClearUnusedProviders()
        {
            // Keys are collected first and removed afterwards, because removing from a Dictionary
            // while enumerating its Keys throws InvalidOperationException.
            List<object> toRemove = new List<object>();
            foreach (object key in _cachedProviders.Keys)
            {
                DataSeriesAdapterProviderInfo info = _cachedProviders[key];
                if (!info.InUse)
                {
                    toRemove.Add(key);
                    this.DestroyDataProvider(info);
                }
            }

            for (int i = 0; i < toRemove.Count; i++)
            {
                object key = toRemove[i];
                _cachedProviders.Remove(key);
            }
        }

        /// <summary>
        /// Unsupported types are removed before duplicates are resolved. Otherwise a
        /// higher-priority series of an unsupported type could win a duplicate contest, knocking
        /// out a supported one and then being removed itself.
        /// </summary>
        private void UpdateDataSeries(DataSeriesAdapterRunContext context)
        {
            this.RemoveUnsupported(context);
            this.RemoveDuplicates(context);
            this.SyncDataSeries(context);
        }

        private void RemoveUnsupported(DataSeriesAdapterRunContext context)
        {
            // A RemovingUnsupported handler can set Handled to skip the built-in type filtering
            // for this run.
            bool value = true;

            if(this.RemovingUnsupported != null)
            {
                DataSeriesAdapterRunEventArgs args = new DataSeriesAdapterRunEventArgs()
                {
                    RunContext = context
                };

                this.RemovingUnsupported(this, args);

                value = !args.Handled;
            }

            if (value == true)
            {
                if (this.SupportedSeriesTypes != null)
                {
                    // Copied into a set so each series check is a single lookup.
                    HashSet<DataSeriesType> supportedTypes = new HashSet<DataSeriesType>();

                    for (int i = 0; i < this.SupportedSeriesTypes.Length; i++)
                    {
                        supportedTypes.Add(this.SupportedSeriesTypes[i]);
                    }

                    // Walks from the end so that removing a series does not shift the indices
                    // still to be visited.
                    for (int i = context.GetDataSeriesCount() - 1; i >= 0; i--)
                    {
                        DataSeries series = context.GetDataSeriesAt(i);

                        if (!supportedTypes.Contains(series.SuggestedSeries))
                        {
                            context.RemoveDataSeries(series);
                        }
                    }
                }
            }
        }

        private void SyncDataSeries(DataSeriesAdapterRunContext context)
        {
            // Keeps the longest run of matching entries at the front. On a mismatch it removes the
            // existing item and steps i back to compare the same context series again. For
            // example, with existing [A,B,C] and context [A,C]: A matches, B is removed and C then
            // matches, giving [A,C] with no inserts. Equals is used, so an equal but distinct
            // series keeps the existing instance.
            int i = 0;

            for (; i < Math.Min(this.DataSeries.Count, context.GetDataSeriesCount()); i++)
            {
                if (!this.DataSeries[i].Equals(context.GetDataSeriesAt(i)))
                {
                    this.DataSeries.RemoveAt(i);
                    i--;
                }
            }

            // Appends context series that go beyond what is already held. For example, existing
            // [A] and context [A,B] inserts B at index 1.
            for (; i < context.GetDataSeriesCount(); i++)
            {
                this.DataSeries.Insert(i, context.GetDataSeriesAt(i));
            }

            // The i--, i++ pair leaves i unchanged, so this repeatedly removes the item at index i
            // until the count equals the context count. For example, existing [A,B,C] and context
            // [A] removes B and then C.
            for (; i < this.DataSeries.Count; i--, i++)
            {
                this.DataSeries.RemoveAt(i);
            }
        }


        /// <summary>
        /// Raised before type filtering. Setting Handled suppresses the built-in removal.
        /// </summary>
        public event DataSeriesAdapterRunEventHandler RemovingUnsupported;

        /// <summary>
        /// Raised once per path shared by more than one series. Setting Handled keeps all series
        /// for that path.
        /// </summary>
        public event DataSeriesAdapterRemovingDuplicatesEventHandler RemovingDuplicates;

        private void RemoveDuplicates(DataSeriesAdapterRunContext context)
        {
            // Groups series by the effective path of each of their hints. A series may appear
            // under several paths.
            Dictionary<string, List<DataSeries>> paths = new Dictionary<string, List<DataSeries>>();

            for (int i = 0; i < context.GetDataSeriesCount(); i++)
            {
                DataSeries series = context.GetDataSeriesAt(i);
                IList<DataSeriesMemberPathHint> hints = series.GetAllPathHints();

                for (int j = 0; j < hints.Count; j++)
                {
                    // Label and date hints are skipped, so series that only share a category or
                    // date axis are not treated as duplicates.
                    if (hints[j].Intent != DataSeriesIntent.AxisLabelValue &&
                        hints[j].Intent != DataSeriesIntent.AxisDateValue
                        )
                    {
                        // The path is qualified by the series' DataPath when there is one. For
                        // example, DataPath "Orders" with hint path "Amount" gives the key
                        // "Orders.Amount", and with no DataPath the key is "Amount".
                        string path = (series.DataPath != null ? series.DataPath + "." : "") + hints[j].Path;

                        // Generation-input hints use the bare hint path, so they collide across
                        // different DataPaths.
                        if (hints[j].Intent == DataSeriesIntent.GenerationInput)
                        {
                            path = hints[j].Path;
                        }

                        if (!paths.ContainsKey(path))
                        {
                            paths[path] = new List<DataSeries>();
                        }

                        paths[path].Add(series);
                    }
                }
            }

            foreach (var key in paths.Keys)
            {
                if (paths[key].Count > 1)
                {
                    // A separate array is handed to the handler, so the handler cannot alter the
                    // grouping list itself.
                    var matchingSeries = new DataSeries[paths[key].Count];
                    var allSeries = paths[key];

                    var numMatchingSeries = allSeries.Count;

                    for (int i = 0; i < numMatchingSeries; i++)
                    {
                        matchingSeries[i] = allSeries[i];
                    }

                    bool includeRemoval = true;

                    if (this.RemovingDuplicates != null)
                    {
                        DataSeriesAdapterRemovingDuplicatesEventArgs args = new DataSeriesAdapterRemovingDuplicatesEventArgs()
                        {
                            DuplicatePath = key,
                            RunContext = context,
                            MatchingSeries = matchingSeries
                        };

                        this.RemovingDuplicates(this, args);

                        includeRemoval = !args.Handled;
                    }

                    if (includeRemoval == true)
                    {
                        // The series with the strictly greatest Priority survives, and ties go to
                        // the earliest in context order. For priorities 2, 5 and 5, the first
                        // series with 5 is kept and the other two are removed.
                        int highestPriority = -1;
                        DataSeries highestPrioritySeries = null;

                        // Read again after the event so the removal loop works from the stored
                        // list.
                        allSeries = paths[key];
                        numMatchingSeries = allSeries.Count;
                        for (int i = 0; i < numMatchingSeries; i++)
                        {
                            DataSeries series = allSeries[i];
                            if (series.Priority > highestPriority)
                            {
                                highestPriority = series.Priority;
                                highestPrioritySeries = series;
                            }
                        }

                        // Every other member of the group is removed. If one series appears twice
                        // under the same key, it is its own winner and nothing is removed.
                        for (int i = 0; i < numMatchingSeries; i++)
                        {
                            DataSeries series = allSeries[i];
                            if (series != highestPrioritySeries)
                            {
                                context.RemoveDataSeries(series);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs the rules in collection order. A rule may call RecurseRules, which runs the whole
        /// list again for a sub-source before this loop continues.
        /// </summary>
        private void RunRules(DataSeriesAdapterRunContext context)
        {
            for (int i = 0; i < this.Rules.Count; i++)
            {
                this.RunRule(context, this.Rules[i]);
            }
        }

        private void RunRule(DataSeriesAdapterRunContext context, IDataSeriesAdapterRule rule)
        {
            rule.Evaluate(context);
        }

        /// <summary>
        /// True when any description other than PostSortDescriptions is present, meaning the data
        /// must go through an aggregated provider. PostSortDescriptions alone does not make this
        /// true.
        /// </summary>
        private bool NeedsDataSource
        {
            get
            {
                return this.SortDescriptions.All.Count > 0 ||
                    this.GroupDescriptions.All.Count > 0 ||
                    this.FilterExpressions.All.Count > 0 || 
                    this.HighlightFilterExpressions.All.Count > 0 || 
                    this.SummaryDescriptions.All.Count > 0;
            }
        }

        /// <summary>
        /// Post-sorting needs both grouping and post-sort descriptions. For example, one group
        /// description and one post-sort description gives true, while no group descriptions and
        /// two post-sort descriptions gives false.
        /// </summary>
        private bool RequiresPostSort()
        {
            return GroupDescriptions.All.Count > 0 && PostSortDescriptions.All.Count > 0;
        }

        private bool RequiresHighlighting()
        {
            // Any highlight filter makes GetProvider build a flattened provider with a
            // highlighting join.
            return HighlightFilterExpressions.All.Count > 0;
        }

        /// <summary>
        /// Keyed by the source object using Dictionary default equality, so the same source object
        /// reuses its provider across refreshes.
        /// </summary>
        private Dictionary<object, DataSeriesAdapterProviderInfo> _cachedProviders = new Dictionary<object,DataSeriesAdapterProviderInfo>();
        private Dictionary<object, DataSeriesAdapterProviderInfo> _cachedHighlightingProviders = new Dictionary<object, DataSeriesAdapterProviderInfo>();

        /// <summary>
        /// Picks a provider kind for the source. It is Flat or Aggregated when the source is an
        /// IDataSource, or when descriptions exist and allowDataSource is set; otherwise it is
        /// Simple. A cached entry of the same kind is marked in use and returned as it is, and one
        /// of a different kind is destroyed and rebuilt. For example, after the first highlight
        /// filter is added, a list cached as Aggregated no longer matches Flat, so it is torn down
        /// and a flattened provider is built.
        /// </summary>
        internal DataSeriesAdapterProviderInfo GetProvider(object dataSource, bool allowDataSource)
        {
            var ret = new DataSeriesAdapterProviderInfo();

            bool postsort = RequiresPostSort();
            bool requiresHighlighting = this.RequiresHighlighting();

            DataSeriesAdapterCachedProviderType providerType = DataSeriesAdapterCachedProviderType.Simple;

            // allowDataSource is true only for the root source from Refresh and LoadProperties.
            // Sub-sources reached through RecurseRules get aggregation only when they are
            // IDataSource themselves.
            if (dataSource is IDataSource || (allowDataSource && this.NeedsDataSource))
            {
                if (postsort || requiresHighlighting) {
                    providerType = DataSeriesAdapterCachedProviderType.Flat;
                } else {
                    providerType = DataSeriesAdapterCachedProviderType.Aggregated;                    
                }
            }

            IDataSourceLocalDataProvider provider;
                        
            if(dataSource != null && _cachedProviders.ContainsKey(dataSource))
            {
                var info = _cachedProviders[dataSource];

                info.InUse = true;

                if (info.ProviderType != providerType)
                {
                    this.DestroyProvider(_cachedProviders, dataSource, info);
                }
                else
                {
                    return info;
                }
            }

            // A ready-made provider is used directly, with no release callbacks.
            if(dataSource is IDataSourceLocalDataProvider)
            {
                ret.Provider = (IDataSourceLocalDataProvider)dataSource;
                return ret;
            }
            else if(dataSource is IDataSource)
            {
                // Wraps the given data source and links the adapter's description collections
                // one-way into it, so later edits flow through. The ToRelease callback undoes
                // those links when the provider is destroyed.
                AggregatedDataProvider agg = new AggregatedDataProvider();
                agg.TargetDataSource = (IDataSource)dataSource;
                this.SortDescriptions.AddOneWayTarget(agg.TargetDataSource.SortDescriptions);
                this.GroupDescriptions.AddOneWayTarget(agg.TargetDataSource.GroupDescriptions);
                this.FilterExpressions.AddOneWayTarget(agg.TargetDataSource.FilterExpressions);
                this.SummaryDescriptions.AddOneWayTarget(agg.TargetDataSource.SummaryDescriptions);
               

                ret.ToRelease.Add(() =>
                {
                    this.SortDescriptions.RemoveOneWayTarget(agg.TargetDataSource.SortDescriptions);
                    this.GroupDescriptions.RemoveOneWayTarget(agg.TargetDataSource.GroupDescriptions);
                    this.FilterExpressions.RemoveOneWayTarget(agg.TargetDataSource.FilterExpressions);
                    this.SummaryDescriptions.RemoveOneWayTarget(agg.TargetDataSource.SummaryDescriptions);
                });

                // A flattened provider is stacked on the aggregated one, and the highlighting join
                // is added when highlight filters exist.
                if (providerType == DataSeriesAdapterCachedProviderType.Flat)
                {
                    IDataSourceLocalDataProvider flat = this.MakeFlat(ret, agg);
                    ret.Provider = flat;
                    
                    if(requiresHighlighting == true)
                    {
                        this.GetHighlightedData(ret);
                    }

                    return ret;
                }

                ret.Provider = agg;
                return ret;
            }
            else if(allowDataSource == true && this.NeedsDataSource)
            {
                // A plain collection is wrapped in a local data source. DeferAutoRefresh stays on
                // while the source is configured and linked, and is turned off once setup is done.
                IDataSource source = ExternalAdapter.GetLocalDataSource(dataSource);
                source.DeferAutoRefresh = true;

                DataSourceLocalDataProvider localProvider = (DataSourceLocalDataProvider)((LocalDataSource)source).ActualDataProvider;

                // The items are cleared first and then set only for an IEnumerable source, so a
                // source that is not enumerable yields a provider with no items.
                localProvider.ItemsSource = null;
                localProvider.ReactToINPCNotifications = true;

                if (dataSource is IEnumerable)
                {
                    localProvider.ItemsSource = (IEnumerable)dataSource;
                }

                AggregatedDataProvider agg = new AggregatedDataProvider();
                agg.TargetDataSource = source;
                this.SortDescriptions.AddOneWayTarget(agg.TargetDataSource.SortDescriptions);
                this.GroupDescriptions.AddOneWayTarget(agg.TargetDataSource.GroupDescriptions);
                this.FilterExpressions.AddOneWayTarget(agg.TargetDataSource.FilterExpressions);
                this.SummaryDescriptions.AddOneWayTarget(agg.TargetDataSource.SummaryDescriptions);

                ret.ToRelease.Add(() =>
                {
                    this.SortDescriptions.RemoveOneWayTarget(agg.TargetDataSource.SortDescriptions);
                    this.GroupDescriptions.RemoveOneWayTarget(agg.TargetDataSource.GroupDescriptions);
                    this.FilterExpressions.RemoveOneWayTarget(agg.TargetDataSource.FilterExpressions);
                    this.SummaryDescriptions.RemoveOneWayTarget(agg.TargetDataSource.SummaryDescriptions);
                });

                source.DeferAutoRefresh = false;

                if (providerType == DataSeriesAdapterCachedProviderType.Flat)
                {
                    IDataSourceLocalDataProvider flat = this.MakeFlat(ret, agg);
                    ret.Provider = flat;

                    if (requiresHighlighting == true)
                    {
                        this.GetHighlightedData(ret);
                    }
                    
                    return ret;
                }

                ret.Provider = agg;
                return ret;
            }
            
            // Every other case goes to the external adapter, including sub-sources with no special
            // handling and roots with no descriptions.
            provider = ExternalAdapter.GetDataProvider(dataSource);

            ret.Provider = provider;
            return ret;
        }

        /// <summary>
        /// Clones the flattened provider's data source and applies the highlight filters, grouping,
        /// sorting and summaries to the clone's inner source. The original and the clone are then
        /// joined on the primary-axis label property. The main provider joins with LeftOnly
        /// collisions, while a second flattened provider joins the same two sources with RightOnly
        /// collisions and becomes HighlightingProvider.
        /// </summary>
        private void GetHighlightedData(DataSeriesAdapterProviderInfo info)
        {
            DataSeriesAdapterRunContext context = new DataSeriesAdapterRunContext(this);
            // Flushed before the rules are asked for a label, so they see the current schema.
            info.Provider.FlushAutoRefresh();
            context.PushDataSource(info.Provider);

            // With no label property there is no join key. The info then keeps no highlighting
            // provider, and Refresh pushes null in its place.
            var propName = ResolvePrimaryAxisLabel(context, info);
            if (propName == null)
                return;

            if (info.Provider is FlatDataProvider)
            {
                var filterProvider = (FlatDataProvider)info.Provider;

                var dataSource = filterProvider.TargetDataSource;
                var cloneOfSource = dataSource.Clone();

                // This cast relies on MakeFlat's structure: the flattened provider's target is a
                // LocalDataSource whose provider is the aggregated provider.
                var agg = (AggregatedDataProvider)((LocalDataSource)cloneOfSource).ActualDataProvider;
                var innerDS = agg.TargetDataSource;

                if (innerDS is LocalDataSource)
                {
                    var ds = (LocalDataSource)innerDS;
                    ((DataSourceLocalDataProvider)((LocalDataSource)innerDS).ActualDataProvider).ReactToINPCNotifications = true;
                }

                // These one-way links into the clone's inner source are released together with the
                // provider info through ToRelease.
                this.HighlightFilterExpressions.AddOneWayTarget(innerDS.FilterExpressions);
                this.GroupDescriptions.AddOneWayTarget(innerDS.GroupDescriptions);
                this.SortDescriptions.AddOneWayTarget(innerDS.SortDescriptions);
                this.SummaryDescriptions.AddOneWayTarget(innerDS.SummaryDescriptions);

                info.ToRelease.Add(() =>
                {
                    this.HighlightFilterExpressions.RemoveOneWayTarget(innerDS.FilterExpressions);
                    this.GroupDescriptions.RemoveOneWayTarget(innerDS.GroupDescriptions);
                    this.SortDescriptions.RemoveOneWayTarget(innerDS.SortDescriptions);
                    this.SummaryDescriptions.RemoveOneWayTarget(innerDS.SummaryDescriptions);
                });

                // The clone is flushed before either join reads it.
                cloneOfSource.FlushAutoRefresh();

                var right = new FlatDataProvider();
                right.TargetDataSource = dataSource;
                right.RightDataSource = cloneOfSource;

                filterProvider.JoinType = FlatDataProviderJoinType.Left;
                filterProvider.RightDataSource = cloneOfSource;
                filterProvider.LeftJoinProperty = propName;
                filterProvider.RightJoinProperty = propName;
                filterProvider.JoinCollisionType = FlatDataProviderJoinCollisionType.LeftOnly;

                right.JoinType = FlatDataProviderJoinType.Left;
                right.RightDataSource = cloneOfSource;
                right.LeftJoinProperty = propName;
                right.RightJoinProperty = propName;
                right.JoinCollisionType = FlatDataProviderJoinCollisionType.RightOnly;


                info.Provider = filterProvider;
                // Flushed so the highlighting data is ready before the caller pushes it into a run
                // context.
                right.FlushAutoRefresh();
                info.HighlightingProvider = right;
            }
        }

        /// <summary>
        /// Returns the non-null label string from the rule with the highest Priority, keeping the
        /// earlier rule on ties. For rules with priorities 1, 3 and 3 returning "a", "b" and "c",
        /// the result is "b". Returns null when no rule reports a label.
        /// </summary>
        private string ResolvePrimaryAxisLabel(DataSeriesAdapterRunContext context, DataSeriesAdapterProviderInfo info)
        {
            int priority = -1;
            string textToDisplay = null;
            for (int i = 0; i < this.Rules.Count; i++)
            {
                int currentPriority = this.Rules[i].Priority;

                var str = this.Rules[i].GetPrimaryAxisLabelsString(context);
                if (str != null && currentPriority > priority)
                {
                    textToDisplay = str;
                    priority = currentPriority;
                }
            }

            return textToDisplay;
        }

        /// <summary>
        /// Places the aggregated provider inside a new local data source and puts a flattened
        /// provider over it. PostSortDescriptions is linked to that outer source, so post-sorting
        /// applies after aggregation and grouping.
        /// </summary>
        private IDataSourceLocalDataProvider MakeFlat(DataSeriesAdapterProviderInfo info, AggregatedDataProvider agg)
        {
            LocalDataSource source = (LocalDataSource)ExternalAdapter.GetLocalDataSource(null);
            source.DataProvider = agg;

            FlatDataProvider flat = new FlatDataProvider();
            flat.TargetDataSource = source;

            this.PostSortDescriptions.AddOneWayTarget(flat.TargetDataSource.SortDescriptions);

            info.ToRelease.Add(() =>
            {
                this.PostSortDescriptions.RemoveOneWayTarget(flat.TargetDataSource.SortDescriptions);
            });
            return flat;
        }

        private void DestroyProvider(Dictionary<object, DataSeriesAdapterProviderInfo> providerCache,
            object dataSource, DataSeriesAdapterProviderInfo ret)
        {
            // The provider is released before its cache entry is removed, because the release
            // callbacks are reachable only through the info.
            this.DestroyDataProvider(ret);
            providerCache.Remove(dataSource);
        }

        private void DestroyDataProvider(DataSeriesAdapterProviderInfo info)
        {
            // Each release callback runs once and the list is then cleared, so destroying the same
            // info again does not unlink anything a second time.
            if(info.ToRelease.Count > 0)
            {
                for (int i = 0; i < info.ToRelease.Count; i++)
                {
                    info.ToRelease[i]();
                }

                info.ToRelease.Clear();
            }

            var provider = info.Provider;

            // Detaches the update notifier and this adapter's schema handler, so a discarded
            // provider can no longer trigger Refresh.
            provider.UpdateNotifier = null;
            provider.SchemaChanged -= Provider_SchemaChanged;

            IDataSourceLocalDataProvider highlightingProvider = info.HighlightingProvider as IDataSourceLocalDataProvider;
            if (highlightingProvider != null)
            {
                highlightingProvider.UpdateNotifier = null;
                highlightingProvider.SchemaChanged -= Provider_SchemaChanged;
            }
        }

        /// <summary>
        /// Called by rules for a nested collection. It pushes the sub-source's provider, a
        /// highlighting entry and the sub-path, runs all the rules, and then pops everything so the
        /// caller's context is restored for the remaining rules.
        /// </summary>
        internal void RecurseRules(DataSeriesAdapterRunContext context, object subDataSource, string subPath, bool listenForSubPathChanges)
        {
            DataSeriesAdapterProviderInfo info = this.GetProvider(subDataSource, false);
            // The current data source is read before the push, so the parent passed in is the
            // enclosing level's provider.
            this.CacheProvider(subDataSource, info, context.GetCurrentDataSource(), listenForSubPathChanges);

            context.PushDataSource(info.Provider);
            if(info.HighlightingProvider != null)
            {
                context.PushHighlightingDataSource(info.HighlightingProvider);
            }
            else
            {
                context.PushHighlightingDataSource(null);
            }
            // Pushes and pops must stay paired; an unbalanced stack would leave later rules
            // reading the wrong source or path.
            context.PushPath(subPath);

            this.RunRules(context);

            context.PopPath();

            context.PopDataSource();
            context.PopHighlightingDataSource();
        }

        /// <summary>
        /// Registers a provider the first time its key is seen. Null keys and keys already cached
        /// are ignored, so notifier and handler wiring happens only once per source.
        /// </summary>
        private void CacheProvider(object key, DataSeriesAdapterProviderInfo info, 
            [SwiftMutableParameterAttribute]IDataSourceLocalDataProvider parentProvider, 
            bool listenOnSub)
        {
            if (key != null)
            {
                if (!this._cachedProviders.ContainsKey(key))
                {
                    // The stored kind comes from the provider's actual class, which GetProvider
                    // later compares against the kind it needs.
                    info.ProviderType = DataSeriesAdapterCachedProviderType.Simple;

                    if (info.Provider is AggregatedDataProvider)
                    {
                        info.ProviderType = DataSeriesAdapterCachedProviderType.Aggregated;
                    }
                    else if (info.Provider is FlatDataProvider)
                    {
                        info.ProviderType = DataSeriesAdapterCachedProviderType.Flat;
                    }

                    info.InUse = true;
                    this._cachedProviders.Add(key, info);

                    // A schema change on any cached provider leads to Refresh through
                    // Provider_SchemaChanged.
                    info.Provider.SchemaChanged += new DataSourceDataProviderSchemaChangedHandler(Provider_SchemaChanged);

                    if (info.HighlightingProvider != null)
                    {
                        info.HighlightingProvider.SchemaChanged += new DataSourceDataProviderSchemaChangedHandler(Provider_SchemaChanged);
                    }

                    // Installs on the parent provider an update notifier created for this adapter
                    // and the child provider.
                    if (parentProvider != null)
                    {
                        DataSeriesAdapterUpdateNotifier notifier = new DataSeriesAdapterUpdateNotifier(this, info.Provider);
                        parentProvider.UpdateNotifier = notifier;
                    }

                    // When asked, the sub-provider's own updates are also routed back to this
                    // adapter.
                    if (listenOnSub)
                    {
                        DataSeriesAdapterUpdateNotifier notifier = new DataSeriesAdapterUpdateNotifier(this, info.Provider);
                        info.Provider.UpdateNotifier = notifier;

                        if (info.HighlightingProvider != null)
                        {
                            DataSeriesAdapterUpdateNotifier notifier2 = new DataSeriesAdapterUpdateNotifier(this, info.HighlightingProvider);
                            info.HighlightingProvider.UpdateNotifier = notifier;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Outside a refresh a schema change rebuilds everything. During one it is ignored, since
        /// the running Refresh is already reading the providers, and a nested call would re-enter
        /// rule evaluation mid-run.
        /// </summary>
        [UnownedAttribute]
        void Provider_SchemaChanged(object sender, DataSourceDataProviderSchemaChangedEventArgs args)
        {
            if (_duringRefresh == false)
            {
                this.Refresh();
            }
        }

        #endregion // Internal Stuff
        #region Internal for analyzer
        /// <summary>
        /// ExternalObject must implement IExternalDataSeriesAdapter before GetProvider reaches a
        /// branch that uses this property; otherwise the cast throws InvalidCastException.
        /// </summary>
        internal IExternalDataSeriesAdapter ExternalAdapter
        {
            get { return (IExternalDataSeriesAdapter)ExternalObject; }
        }

        internal object ExternalObject
        {
            get;
            set;
        }


        #endregion

        /// <summary>
        /// Every item-level notification rebuilds all series; the index and item arguments are not
        /// used.
        /// </summary>
        internal void OnProviderCleared(IDataSourceLocalDataProvider _provider)
        {
            Refresh();
        } 

        internal void OnProviderItemInserted(IDataSourceLocalDataProvider _provider, int index, object newItem)
        {
            Refresh();
        } 

        internal void OnProviderItemRemoved(IDataSourceLocalDataProvider _provider, int index, object oldItem)
        {
            Refresh();
        } 

        internal void OnProviderItemSet(IDataSourceLocalDataProvider _provider, int index, object oldItem, object newItem)
        {
            Refresh();
        } 

        #region Event Listeners

        /// <summary>
        /// The provider needs seen at the last check. They start false, which matches the empty
        /// collections created in the constructor.
        /// </summary>
        bool _currentNeedsPostSort = false;
        bool _currentNeedsDataSource = false;
        bool _currentNeedsHighlighting = false;

        /// <summary>
        /// Refreshes only when a collection change flips one of the three needs. For example,
        /// adding the first sort description turns NeedsDataSource from false to true and
        /// refreshes, while adding a second one changes nothing here and reaches the provider
        /// through the one-way links instead.
        /// </summary>
        [UnownedAttribute]
        private void _dsListener(object sender, NotifyCollectionChangedEventArgs e)
        {
            bool newNeedsDataSource = NeedsDataSource;
            bool newNeedsPostSort = RequiresPostSort();
            bool newNeedsHighlighting = RequiresHighlighting();

            if (newNeedsDataSource != _currentNeedsDataSource ||
                newNeedsPostSort != _currentNeedsPostSort ||
                newNeedsHighlighting != _currentNeedsHighlighting)
            {
                _currentNeedsDataSource = newNeedsDataSource;
                _currentNeedsPostSort = newNeedsPostSort;
                _currentNeedsHighlighting = newNeedsHighlighting;

                Refresh();
            }
        }
        #endregion
    }
}
