/*
 * Turns an arbitrary items source into a list of data series. It wraps the source in a data
 * provider, runs an ordered list of rules against a run context, then prunes and publishes the
 * series those rules produced. Refresh is the central path: it marks every cached provider unused,
 * gets or builds a provider for ItemsSource, runs each rule, removes unsupported and duplicate
 * series, syncs the public DataSeries collection in place, and destroys any cached provider the
 * run did not reach. Providers are cached per data source object. Whether a provider is simple,
 * aggregated or flat depends on which sort, group, filter, summary and highlight collections are
 * non-empty. Property changes, rule changes, description changes that flip a provider need,
 * provider schema changes and item notifications all lead back to Refresh.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections;
using System.Collections.Specialized;
using Infragistics.Win.DataVisualization.DataSource;
using Infragistics.Win.DataVisualization.DataAdapters;

namespace Infragistics.Controls.Charts.DataAdapters.Implementation
{
	// Implementation
	[Infragistics.Portable.Runtime.WidgetAttribute][Infragistics.Portable.Runtime.TSIgnoreAttribute][Infragistics.Portable.Runtime.DontObfuscateAttribute][Infragistics.Portable.Runtime.JSClientNameAttribute("DataSeriesAdapterImplementation")][Infragistics.Portable.Runtime.TSClientNameAttribute("DataSeriesAdapterImplementation")]
    internal class DataSeriesAdapter : Infragistics.Portable.Runtime.IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Fields

		/// <summary>
		/// Public-facing wrapper for this adapter. While it is null, the interface getter below
		/// builds a fresh wrapper on each read instead of returning a stored one.
		/// </summary>
		internal Infragistics.Win.DataVisualization.DataSeriesAdapter ExternalObject;

		/// <summary>
		/// Last results of NeedsDataSource, RequiresPostSort and RequiresHighlighting. _dsListener
		/// compares against these so it refreshes only when one of them flips. They start false,
		/// which matches the empty description collections built in the constructor.
		/// </summary>
		bool _currentNeedsPostSort;
		bool _currentNeedsDataSource;
		bool _currentNeedsHighlighting;
        #region ItemsSource
        /// <summary>
        /// The setter compares by reference, so assigning the same instance again raises nothing
        /// and does not refresh.
        /// </summary>
        object _itemsSource;
        internal const string ItemsSourcePropertyName = "ItemsSource";
        #endregion //ItemsSource

		#region SupportedSeriesTypes
		/// <summary>
		/// Null means no type filtering: RemoveUnsupported returns before removing anything.
		/// </summary>
		private DataSeriesType[] _supportedSeriesTypes;
		internal const string SupportedSeriesTypesPropertyName = "SupportedSeriesTypes";
		#endregion //SupportedSeriesTypes

		#region IncludedProperties
		private string[] _includedProperties;
		internal const string IncludedPropertiesPropertyName = "IncludedProperties";
		#endregion //IncludedProperties

		#region ExcludedProperties
		private string[] _excludedProperties;
		internal const string ExcludedPropertiesPropertyName = "ExcludedProperties";
		#endregion //ExcludedProperties

		/// <summary>
		/// These six collections are created once in the constructor and never replaced. Each one
		/// has _dsListener attached, and GetProvider links them one-way into the data sources it
		/// builds.
		/// </summary>
		private FilterExpressionCollection _filterExpressions;
		private FilterExpressionCollection _highlightFilterExpressions;
		private SortDescriptionCollection _sortDescriptions;
		private SortDescriptionCollection _postSortDescriptions;
		private SortDescriptionCollection _groupDescriptions;
		private SummaryDescriptionCollection _summaryDescriptions;

		/// <summary>
		/// True only while Refresh runs. Provider_SchemaChanged checks it so that schema changes
		/// raised while providers are being built do not start a nested Refresh.
		/// </summary>
		bool _duringRefresh;

		/// <summary>
		/// Virtual factory for the wrapper object. It is called lazily by the interface getter when
		/// ExternalObject is null.
		/// </summary>
		internal virtual Infragistics.Win.DataVisualization.DataSeriesAdapter CreateExternalObject()
		{
			return new Infragistics.Win.DataVisualization.DataSeriesAdapter( this );
		}

		#region IWidgetInternalObject Members

		object Infragistics.Portable.Runtime.IWidgetInternalObject.ExternalObject
		{
			get
			{
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}
		#endregion

		/// <summary>
		/// Maps each data source object reached during a refresh to its provider info, using the
		/// dictionary's default key equality. A null source is never stored, because CacheProvider
		/// skips null keys.
		/// </summary>
		private Dictionary<object, DataSeriesAdapterProviderInfo> _cachedProviders = new Dictionary<object, DataSeriesAdapterProviderInfo>();
		private Dictionary<object, DataSeriesAdapterProviderInfo> _cachedHighlightingProviders = new Dictionary<object, DataSeriesAdapterProviderInfo>();

		#endregion //Fields

		#region Constructor
		/// <summary>
		/// Builds all description collections and attaches listeners before Rules exists. The
		/// default rules are added before subscribing to Rules.CollectionChanged, so filling in the
		/// defaults does not trigger a Refresh during construction.
		/// </summary>
		public DataSeriesAdapter()
		{
			this._sortDescriptions = new SortDescriptionCollection();
			this._groupDescriptions = new SortDescriptionCollection();
			this._summaryDescriptions = new SummaryDescriptionCollection();
			this._filterExpressions = new FilterExpressionCollection();
			this._highlightFilterExpressions = new FilterExpressionCollection();
			this._postSortDescriptions = new SortDescriptionCollection();

			// Listen for changes
			this._sortDescriptions.AddListener( this._dsListener );
			this._groupDescriptions.AddListener( this._dsListener );
			this._summaryDescriptions.AddListener( this._dsListener );
			this._filterExpressions.AddListener( this._dsListener );
			this._highlightFilterExpressions.AddListener( this._dsListener );
			this._postSortDescriptions.AddListener( this._dsListener );

			this.Rules = new DataSeriesAdapterRuleCollection();
			this.DataSeries = new DataSeriesCollection();

			this.PopulateDefaultRules( this.Rules );
			this.Rules.CollectionChanged += new NotifyCollectionChangedEventHandler( this.Rules_CollectionChanged );
		}
		#endregion //Constructor

		/// <summary>
		/// Runs on any change to a description collection, but calls Refresh only when a derived
		/// need changes. For example, adding the first sort description turns NeedsDataSource from
		/// false to true and refreshes, so the provider is rebuilt as aggregated. Adding a second
		/// sort description leaves every flag unchanged, so it is left to the one-way links set up
		/// in GetProvider.
		/// </summary>
		private void _dsListener(object sender, NotifyCollectionChangedEventArgs e)
		{
			var currentNeedsDataSource = this.NeedsDataSource;
			var currentNeedsPostSort = this.RequiresPostSort();
			var currentNeedsHighlighting = this.RequiresHighlighting();

			if (currentNeedsDataSource != this._currentNeedsDataSource ||
				currentNeedsPostSort != this._currentNeedsPostSort ||
				currentNeedsHighlighting != this._currentNeedsHighlighting)
			{
				this._currentNeedsDataSource = currentNeedsDataSource;
				this._currentNeedsPostSort = currentNeedsPostSort;
				this._currentNeedsHighlighting = currentNeedsHighlighting;
				this.Refresh();
			}
		}

		/// <summary>
		/// Optional lookup from a localization id to text. When it is unset, Localize always
		/// returns the default.
		/// </summary>
		internal Func<string,string> Localizer { get; set; }

		/// <summary>
		/// Returns the localizer's text, or defaultString when there is no localizer or it returns
		/// null or empty. For example, if the localizer maps "x" to "", then Localize("x", "Value")
		/// yields "Value".
		/// </summary>
		internal string Localize(string localizationId, string defaultString)
		{
			var localizedString = string.Empty;

			if (this.Localizer != null)
				localizedString = this.Localizer(localizationId);

			if (string.IsNullOrEmpty(localizedString))
				return defaultString;

			return localizedString;
		}

		/// <summary>
		/// RunRules evaluates rules in collection order, so these three built-in rules run in the
		/// order they are added here.
		/// </summary>
		private void PopulateDefaultRules(DataSeriesAdapterRuleCollection rules)
		{
			rules.Add((IDataSeriesAdapterRule)new Infragistics.Win.DataVisualization.DataAdapters.Rules.SimpleCategorySeriesRule());
			rules.Add((IDataSeriesAdapterRule)new Infragistics.Win.DataVisualization.DataAdapters.Rules.SimpleScatterSeriesRule());
			rules.Add((IDataSeriesAdapterRule)new Infragistics.Win.DataVisualization.DataAdapters.Rules.SubCollectionsRule());
		}

		/// <summary>
		/// Any add, remove or replace in Rules re-adapts the whole source.
		/// </summary>
		private void Rules_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			this.Refresh();
		}

		/// <summary>
		/// Goes through the interface getter, so a missing ExternalObject is replaced by a newly
		/// created wrapper for this call.
		/// </summary>
		internal IExternalDataSeriesAdapter ExternalAdapter
		{
			get
			{
				return (IExternalDataSeriesAdapter)((Infragistics.Portable.Runtime.IWidgetInternalObject)this).ExternalObject;
			}
		}



		public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Gets or sets the object to use as the ItemsSource of the DataSeriesAdapter.
        /// </summary>
        [Infragistics.Portable.Runtime.JAVASuppressWidgetMemberAttribute]
        public object ItemsSource
        {
            get
            {
                return this._itemsSource;
            }
            set
            {
                // oldValue is captured before assignment so the change notification can carry both
                // values.
                var oldValue = this._itemsSource;
                this._itemsSource = value;
                if (oldValue != this._itemsSource)
                {
                    this.OnPropertyUpdated(ItemsSourcePropertyName, oldValue, this._itemsSource);
                }
            }
        }
		/// <summary>
		/// Gets or sets an array of DataSeriesType. If set the adapter will attempt to automatically adapt the original
		/// ItemsSource into one of these series types. If not set the adapter will attempt to map the data based on 
		/// Category w/Value or Numeric X/Y
		/// If set the adapter will include as many of these series as possible. For example if DataSeriesType.Pie is
		/// included, the adapter will only return a single pie series. Adding other DataSeriesTypes will result in corresponding
		/// DataSeries being generated.
		/// </summary>
		public DataSeriesType[] SupportedSeriesTypes
		{
			get
			{
				return this._supportedSeriesTypes;
			}
			set
			{
				// Arrays are compared by reference. Changing elements of the current array in
				// place raises nothing, so a new array must be assigned to trigger a Refresh.
				var oldValue = this._supportedSeriesTypes;
				this._supportedSeriesTypes = value;

				if (oldValue != this._supportedSeriesTypes)
					this.OnPropertyUpdated(SupportedSeriesTypesPropertyName, oldValue, this._supportedSeriesTypes);
			}
		}

		/// <summary>
		/// Gets or sets an array of strings that corresponding to member names of objects to include. If this is set,
		/// these will be the only properties included in the resulting objects.
		/// </summary>
		public string[] IncludedProperties
		{
			get
			{
				return this._includedProperties;
			}
			set
			{
				// Same reference comparison as SupportedSeriesTypes: only assigning a different
				// array instance refreshes.
				var oldValue = this._includedProperties;
				this._includedProperties = value;

				if (oldValue != this._includedProperties)
					this.OnPropertyUpdated(IncludedPropertiesPropertyName, oldValue, this._includedProperties);
			}
		}
		/// <summary>
		/// Gets or sets an array of strings that corresponding to member names of objects to exclude.
		/// </summary>
		public string[] ExcludedProperties
		{
			get
			{
				return this._excludedProperties;
			}
			set
			{
				var oldValue = this._excludedProperties;
				this._excludedProperties = value;

				if (oldValue != this._excludedProperties)
					this.OnPropertyUpdated(ExcludedPropertiesPropertyName, oldValue, this._excludedProperties);
			}
		}

		/// <summary>
		/// Gets a collection of descriptions which describe sorts to be applied to the underlying collection of data.
		/// </summary>
		public SortDescriptionCollection SortDescriptions 
		{
			get
			{
				return this._sortDescriptions;
			}
		}
        /// <summary>
        /// Gets a collection of descriptions which describe sorting after grouping has occurred.
        /// </summary>
        public SortDescriptionCollection PostSortDescriptions 
		{
			get
			{
				return this._postSortDescriptions;
			}
		}
		/// <summary>
		/// Gets a collection of descriptions which describe groups which should be applied to the underlying collection of data.
		/// </summary>
		public SortDescriptionCollection GroupDescriptions 
		{
			get
			{
				return this._groupDescriptions;
			}
		}
		/// <summary>
		/// Gets a collection of expressions which should be used to filter the underlying collection of data.
		/// </summary>
		public FilterExpressionCollection FilterExpressions
		{
			get
			{
				return this._filterExpressions;
			}
		}
		/// <summary>
		/// Gets a collection of expressions which should be used to filter the highlighting data
		/// </summary>
		public FilterExpressionCollection HighlightFilterExpressions 
		{
			get
			{
				return this._highlightFilterExpressions;
			}
		}
		/// <summary>
		/// Gets a collection of summary expressions which should be performed on the data before the DataSeriesAdapter rules are applied.
		/// </summary>
		public SummaryDescriptionCollection SummaryDescriptions
		{
			get
			{
				return this._summaryDescriptions;
			}
		}

		/// <summary>
		/// Gets a collection of Rules that will be evaluated when the DataSeriesAdapter is refreshed.
		/// By default this collection will be initialized to a collection of built-in rules defining the default behavior of the DataSeriesAdapter.
		/// </summary>
		[Infragistics.Portable.Runtime.SuppressWidgetMemberAttribute]
		public DataSeriesAdapterRuleCollection Rules { get; private set; }
		[Infragistics.Portable.Runtime.SuppressWidgetMemberAttribute]
		public DataSeriesCollection DataSeries { get; private set; }

		/// <summary>
		/// Called when a property of the DataSeriesAdapter has been updated.
		/// </summary>
		/// <param name="propertyName"></param>
		/// <param name="oldValue"></param>
		/// <param name="newValue"></param>
		protected void OnPropertyUpdated( string propertyName, object oldValue, object newValue )
		{
			this.PropertyUpdatedOverride( propertyName, oldValue, newValue );

			if(this.PropertyChanged != null)
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Overridden in derived classes to provide custom processing when a property of the DataSeriesAdapter is changed.
		/// </summary>
		/// <param name="propertyName"></param>
		/// <param name="oldValue"></param>
		/// <param name="newValue"></param>
		protected virtual void PropertyUpdatedOverride( string propertyName, object oldValue, object newValue )
		{
            // ItemsSource, SupportedSeriesTypes, IncludedProperties and ExcludedProperties all
            // lead to a full Refresh. Other property names are ignored here.
            if (propertyName == ItemsSourcePropertyName)
            {
				this.Refresh();
			}
			else if(propertyName == SupportedSeriesTypesPropertyName ||
					propertyName == IncludedPropertiesPropertyName ||
					propertyName == ExcludedPropertiesPropertyName)
			{
				this.Refresh();
			}
		}
		/// <summary>
		/// Refreshes the adapter - causing the ItemsSource to be re-adapted into the corresponding series.
		/// </summary>
		public void Refresh()
		{
			// Raised for the whole run so schema changes from providers built below do not
			// re-enter Refresh.
			this._duringRefresh = true;

			// Marks every cached provider as unused. Only sources that GetProvider or
			// CacheProvider touch during this run are marked in use again, and
			// ClearUnusedProviders destroys the rest at the end.
			this.ResetProviderUsage();

			DataSeriesAdapterRunContext context = new DataSeriesAdapterRunContext( this );

			// allowDataSource is true only for the root source, so a plain collection here can be
			// wrapped in a local data source when descriptions exist. Sub-collections reached
			// through RecurseRules pass false.
			DataSeriesAdapterProviderInfo info = this.GetProvider(this.ItemsSource, true);
			// There is no parent provider at the root. If ItemsSource is already cached, this call
			// does nothing, because GetProvider has already marked the cached entry in use.
			this.CacheProvider( this.ItemsSource, info, null, false);

			context.PushDataSource( info.Provider );

			// A null is pushed when there is no highlighting provider so that the highlighting
			// stack stays level with the data source stack, which RecurseRules also pushes and
			// pops in pairs.
			if (info.HighlightingProvider != null)
				context.PushHighlightingDataSource( info.HighlightingProvider );
			else
				context.PushHighlightingDataSource( null );

			// Rules add series to the context and may recurse into sub-collections, which pushes
			// more providers onto it.
			this.RunRules( context );

			this.UpdateDataSeries( context );

			// Runs after all rules, so providers for sub-collections that recursion reached this
			// time survive.
			this.ClearUnusedProviders();

			this._duringRefresh = false;
		}
		private void ResetProviderUsage()
		{
			foreach ( var item in this._cachedProviders.Keys )
			{
				this._cachedProviders[item].InUse = false;
			}
		}
		/// <summary>
		/// Keys are collected first and removed afterwards because removing from a Dictionary while
		/// enumerating its Keys would throw InvalidOperationException.
		/// </summary>
		private void ClearUnusedProviders()
		{
			List<object> toRemove = new List<object>();
			foreach ( var item in this._cachedProviders.Keys )
			{
				var info = this._cachedProviders[item];
				if (!info.InUse)
				{
					toRemove.Add( item );
					DestroyDataProvider( info );
				}
			}

			for ( int i = 0; i < toRemove.Count; i++ )
			{
				var item = toRemove[i];

				this._cachedProviders.Remove( item );
			}
		}

		private void UpdateDataSeries(DataSeriesAdapterRunContext context)
		{
			// Unsupported series are removed before duplicates are resolved. Otherwise an
			// unsupported series with higher priority could win a duplicate contest, push out a
			// supported series, and then be removed itself, leaving nothing for that path.
			this.RemoveUnsupported( context );
			this.RemoveDuplicates( context );

			this.SyncDataSeries( context );
		}

		/// <summary>
		/// If a RemovingUnsupported handler sets Handled, the default removal is skipped entirely
		/// and the handler owns the work. Otherwise every series whose SuggestedSeries is not in
		/// SupportedSeriesTypes is removed.
		/// </summary>
		private void RemoveUnsupported( DataSeriesAdapterRunContext context )
		{
			bool doDefaultRemove = true;
			if (null != this.RemovingUnsupported )
			{
				DataSeriesAdapterRunEventArgs e = new DataSeriesAdapterRunEventArgs() { RunContext = context };
				this.RemovingUnsupported( this, e );

				doDefaultRemove = !e.Handled;
			}

			if (doDefaultRemove)
			{
				if (null == this.SupportedSeriesTypes)
					return;


				// A set gives constant-time membership checks while walking every series.
				HashSet<DataSeriesType> supported = new HashSet<DataSeriesType>();
				for ( int i = 0; i < this.SupportedSeriesTypes.Length; i++ )
				{
				  supported.Add( this.SupportedSeriesTypes[i] );
				}

				// Walks backwards so removing the series at index i does not shift the series that
				// have not been visited yet.
				for ( int i = context.GetDataSeriesCount() - 1; i >= 0; i-- )
				{
					var ds = context.GetDataSeriesAt( i );
					if (!supported.Contains( ds.SuggestedSeries ) )
					{
						context.RemoveDataSeries( ds );
					}
				}
			}
		}

		/// <summary>
		/// Brings DataSeries into line with the context's list while keeping matching leading
		/// entries in place. For example, with DataSeries [A,X,Y] and context [A,B]: A matches; X
		/// and then Y differ from B and are removed at index 1; B is inserted at index 1, giving
		/// [A,B]. Matching uses Equals.
		/// </summary>
		private void SyncDataSeries( DataSeriesAdapterRunContext context )
		{
			int i;
			for ( i = 0; i < Math.Min( this.DataSeries.Count, context.GetDataSeriesCount() ); i++ )
			{
				if (!this.DataSeries[i].Equals( context.GetDataSeriesAt(i) ))
				{
					// After a removal, i is decremented so the next pass compares the element that
					// moved into this index, and the loop bound is recomputed from the smaller
					// count.
					this.DataSeries.RemoveAt(i);
					i--;
					continue;
				}
			}
			// Any context series past the matched prefix are inserted in order at the end.
			for ( ; i < context.GetDataSeriesCount(); i++ )
			{
				this.DataSeries.Insert( i, context.GetDataSeriesAt(i) );
			}
			// The "i--, i++" step leaves i unchanged, so each pass removes the element at the same
			// index until DataSeries is no longer longer than the context's list.
			for ( ; i < this.DataSeries.Count; i--, i++ )
			{
				this.DataSeries.RemoveAt( i );
			}
		}

		/// <summary>
		/// Raised when DataSeries are removed that are not on the list of SupportedSeriesTypes
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note: </b> If an event handler is provided for this event 
		/// then the default processing of removing the unsupported series will be disabled 
		/// and the provided event handler will be responsible for that work.
		/// </para>
		/// </remarks>
		public event DataSeriesAdapterRunEventHandler RemovingUnsupported;
		/// <summary>
		/// Raised when multiple DataSeries are generated that would access the same member path.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note: </b> If an event handler is provided for this event 
		/// then the default processing of removing the duplicate series will be disabled 
		/// and the provided event handler will be responsible for that work.
		/// </para>
		/// </remarks>
		public event DataSeriesAdapterRemovingDuplicatesEventHandler RemovingDuplicates;

		/// <summary>
		/// Removes datasource objects that would result in duplicate members being added to the resulting datasource.
		/// </summary>
		/// <param name="context"></param>
		private void RemoveDuplicates( DataSeriesAdapterRunContext context )
		{
			// Maps each effective member path to every series that reads it. Axis label and axis
			// date hints are skipped, so sharing a label path never counts as a duplicate.
			Dictionary<string, List<DataSeries>> duplicatesMap = new Dictionary<string, List<DataSeries>>();
			

			for ( int i = 0; i < context.GetDataSeriesCount(); i++ )
			{
				var ds = context.GetDataSeriesAt(i);

				var hints = ds.GetAllPathHints();
				for ( int j = 0; j < hints.Count; j++ )
				{
					if ( hints[ j ].Intent == DataSeriesIntent.AxisLabelValue ||
							hints[ j ].Intent == DataSeriesIntent.AxisDateValue )
						continue;

					// The path is qualified by the series' DataPath, so "Total" under DataPath
					// "Orders" becomes "Orders.Total". GenerationInput hints use their raw path
					// instead.
					var path = ( ds.DataPath != null ? ds.DataPath + "." : "" ) + hints[ j ].Path;
					if ( hints[ j ].Intent == DataSeriesIntent.GenerationInput )
					{
						path = hints[ j ].Path;
					}
					if ( !duplicatesMap.ContainsKey( path ) )
						duplicatesMap[ path ] = new List<DataSeries>();

					duplicatesMap[ path ].Add( ds );
				}
			}

			foreach ( var k in duplicatesMap.Keys )
			{
				// Only paths read by more than one series go to the handler or to default removal.
				if (duplicatesMap[k].Count > 1)
				{
					var seriesInvolved = new DataSeries[ duplicatesMap[ k ].Count ];
					for ( int i = 0; i < seriesInvolved.Length; i++ )
					{
						seriesInvolved[ i ] = duplicatesMap[ k ][ i ];
					}
					bool doDefaultRemoveDuplicates = true;
					if ( null != this.RemovingDuplicates )
					{
						// The handler receives a copy of the matching series as an array. Setting
						// Handled suppresses the default priority-based removal for this path
						// only.
						var e = new DataSeriesAdapterRemovingDuplicatesEventArgs() { DuplicatePath = k, RunContext = context, MatchingSeries = seriesInvolved };

						this.RemovingDuplicates( this, e );
						doDefaultRemoveDuplicates = !e.Handled;
					}

					if ( doDefaultRemoveDuplicates)
					{
						// The series with the strictly highest Priority is kept, and ties keep the
						// first one found. Because the search starts at -1, a series with Priority
						// -1 or lower never wins; if every match is that low, all of them are
						// removed.
						int highestPriority = -1;
						DataSeries highestDS = null;

						var duplicates = duplicatesMap[ k ];
						int count2 = duplicates.Count;
						for ( int i = 0; i < count2; i++ )
						{
							var series = duplicates[ i ];
							if (series.Priority > highestPriority)
							{
								highestPriority = series.Priority;
								highestDS = series;
							}
						}

						for ( int i = 0; i < count2; i++ )
						{
							var series = duplicates[ i ];
							if (series != highestDS)
							{
								context.RemoveDataSeries( series );
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Runs every rule in collection order. RecurseRules calls this again for a sub-collection,
		/// so all rules are evaluated at each nesting level.
		/// </summary>
		private void RunRules( DataSeriesAdapterRunContext context )
		{
			for ( int i = 0; i < this.Rules.Count; i++ )
			{
				this.RunRule( context, this.Rules[ i ] );
			}
		}

		private void RunRule( DataSeriesAdapterRunContext context, IDataSeriesAdapterRule rule )
		{
			rule.Evaluate(context);
		}

		/// <summary>
		/// True when any sort, group, filter, highlight filter or summary description exists.
		/// PostSortDescriptions on its own does not count.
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
		/// Post sorting applies only after grouping, so post sort descriptions without group
		/// descriptions yield false.
		/// </summary>
		private bool RequiresPostSort()
		{
			return this.GroupDescriptions.All.Count > 0 && this.PostSortDescriptions.All.Count > 0;
		}

		private bool RequiresHighlighting()
		{
			return this.HighlightFilterExpressions.All.Count > 0;
		}

		/// <summary>
		/// Returns provider info for dataSource. It reuses a cached entry when the needed provider
		/// type still matches; otherwise it builds a new provider and records the actions that undo
		/// its one-way description links. The caller is responsible for caching the result.
		/// </summary>
		internal DataSeriesAdapterProviderInfo GetProvider(object dataSource, bool allowDataSource)
		{
			DataSeriesAdapterProviderInfo ret = new DataSeriesAdapterProviderInfo();

			var requiresPostSort = this.RequiresPostSort();
			var requiresHighlighting = this.RequiresHighlighting();

			DataSeriesAdapterCachedProviderType type = DataSeriesAdapterCachedProviderType.Simple;

			// The type is Simple unless the source is an IDataSource or descriptions exist for the
			// root source. It is Flat when post sorting or highlighting is needed, and Aggregated
			// otherwise.
			if (dataSource is IDataSource || (allowDataSource && this.NeedsDataSource))
			{
				if ( requiresPostSort || requiresHighlighting)
				{
					type = DataSeriesAdapterCachedProviderType.Flat;
				}
				else
				{
					type = DataSeriesAdapterCachedProviderType.Aggregated;
				}
			}

			// CacheProvider records ProviderType from the actual provider class. For example, a
			// plain list cached as Simple becomes Aggregated once a sort is added, so the old
			// entry is destroyed here and rebuilt below.
			if (dataSource != null && this._cachedProviders.ContainsKey( dataSource ))
			{
				var cached = this._cachedProviders[ dataSource ];
				cached.InUse = true;
				if (cached.ProviderType != type)
				{
					this.DestroyProvider( this._cachedProviders, dataSource, cached );
				}
				else
					return cached;
			}

			// A source that is already a local data provider is used as is. It gets no release
			// actions and no description links.
			if ( dataSource is IDataSourceLocalDataProvider)
			{
				ret.Provider = (IDataSourceLocalDataProvider)dataSource;
				return ret;
			}
			else if ( dataSource is Infragistics.Win.DataVisualization.DataSource.IDataSource)
			{
				// Wraps the given data source in an aggregated provider. The one-way links push
				// this adapter's sort, group, filter and summary descriptions into that source,
				// and the matching release action removes them when the provider is destroyed.
				var agg = new Infragistics.Controls.DataSource.AggregatedDataProvider();
				agg.TargetDataSource = (Infragistics.Win.DataVisualization.DataSource.IDataSource)dataSource;

				this.SortDescriptions.AddOneWayTarget( agg.TargetDataSource.SortDescriptions );
				this.GroupDescriptions.AddOneWayTarget( agg.TargetDataSource.GroupDescriptions );
				this.FilterExpressions.AddOneWayTarget( agg.TargetDataSource.FilterExpressions );
				this.SummaryDescriptions.AddOneWayTarget( agg.TargetDataSource.SummaryDescriptions );
				
				ret.ToRelease.Add( () =>
					{
						this.SortDescriptions.RemoveOneWayTarget( agg.TargetDataSource.SortDescriptions );
						this.GroupDescriptions.RemoveOneWayTarget( agg.TargetDataSource.GroupDescriptions );
						this.FilterExpressions.RemoveOneWayTarget( agg.TargetDataSource.FilterExpressions );
						this.SummaryDescriptions.RemoveOneWayTarget( agg.TargetDataSource.SummaryDescriptions );
					} );

				// Flat providers are built on top of the aggregated one. Highlighting is prepared
				// only after the flat provider is set on ret, because GetHighlightedData reads
				// ret.Provider.
				if ( type == DataSeriesAdapterCachedProviderType.Flat )
				{
					var flat = this.MakeFlat( ret, agg );
					ret.Provider = flat;

					if ( requiresHighlighting )
					{
						this.GetHighlightedData( ret );
					}

					return ret;
				}
				else
				{
					ret.Provider = agg;

					return ret;
				}
			}
			else if (allowDataSource && this.NeedsDataSource)
			{
				// A plain collection gets a local data source from the wrapper. Auto refresh is
				// deferred until the source, provider and all description links are wired, so it
				// refreshes once with everything in place.
				var targetDS = this.ExternalAdapter.GetLocalDataSource( dataSource );
				targetDS.DeferAutoRefresh = true;

				var provider = (DataSourceLocalDataProvider)((Infragistics.Controls.DataSource.LocalDataSource)targetDS).ActualDataProvider;
				
				// ItemsSource is cleared before notifications are enabled and the source is
				// reassigned, so the collection is attached anew with property-change
				// notifications on.
				provider.ItemsSource = null;
				provider.ReactToINPCNotifications = true;
				provider.ItemsSource = dataSource as IEnumerable;
				
				var agg = new Infragistics.Controls.DataSource.AggregatedDataProvider();
				agg.TargetDataSource = targetDS;

				this.SortDescriptions.AddOneWayTarget( agg.TargetDataSource.SortDescriptions );
				this.GroupDescriptions.AddOneWayTarget( agg.TargetDataSource.GroupDescriptions );
				this.FilterExpressions.AddOneWayTarget( agg.TargetDataSource.FilterExpressions );
				this.SummaryDescriptions.AddOneWayTarget( agg.TargetDataSource.SummaryDescriptions );
				
				ret.ToRelease.Add( () =>
					{
						this.SortDescriptions.RemoveOneWayTarget( agg.TargetDataSource.SortDescriptions );
						this.GroupDescriptions.RemoveOneWayTarget( agg.TargetDataSource.GroupDescriptions );
						this.FilterExpressions.RemoveOneWayTarget( agg.TargetDataSource.FilterExpressions );
						this.SummaryDescriptions.RemoveOneWayTarget( agg.TargetDataSource.SummaryDescriptions );
					} );

				targetDS.DeferAutoRefresh = false;

				if ( type == DataSeriesAdapterCachedProviderType.Flat )
				{
					var ret2 = this.MakeFlat( ret, agg );
					ret.Provider = ret2;

					if (requiresHighlighting)
					{
						this.GetHighlightedData( ret );
					}

					return ret;
				}
				else
				{
					ret.Provider = agg;

					return ret;
				}
			}

			// This is the fallback when no descriptions apply, and the only route for a null
			// source in that case. The wrapper supplies the provider.
			var p = this.ExternalAdapter.GetDataProvider(dataSource);
			ret.Provider = p;
			return ret;
		}

		/// <summary>
		/// Builds a left join between the flat provider's data and a highlight-filtered clone of
		/// it, keyed on the primary axis label path. It leaves info unchanged when no rule reports
		/// a label path or the provider is not flat.
		/// </summary>
		private void GetHighlightedData( DataSeriesAdapterProviderInfo info )
		{
			var baseDsp = new DataSeriesAdapterRunContext( this );

			// Flushing first lets the rules read current data through the temporary context used
			// to find the label path.
			info.Provider.FlushAutoRefresh( );
			baseDsp.PushDataSource( info.Provider );

			var sortLabelProperty = this.ResolvePrimaryAxisLabel( baseDsp, info );
			if (sortLabelProperty == null)
			{
				return;
			}

			if (info.Provider is Infragistics.Controls.DataSource.FlatDataProvider)
			{
				var prov = (Infragistics.Controls.DataSource.FlatDataProvider)info.Provider;
				var ogDS = prov.TargetDataSource;
				var clone = ogDS.Clone();

				// MakeFlat sets an aggregated provider as the local source's data provider, so the
				// clone is expected to expose one too. Its target is the inner source that
				// filters, groups, sorts and summarizes.
				var star = (Infragistics.Controls.DataSource.AggregatedDataProvider)((Infragistics.Controls.DataSource.LocalDataSource)clone).ActualDataProvider;
				var innerDS = star.TargetDataSource;
				if ( innerDS is Infragistics.Controls.DataSource.LocalDataSource )
				{
					((DataSourceLocalDataProvider)((Infragistics.Controls.DataSource.LocalDataSource)innerDS).ActualDataProvider).ReactToINPCNotifications = true;
				}

				// The inner clone is filtered by HighlightFilterExpressions instead of
				// FilterExpressions, so it holds only the highlighted rows. Its links are undone
				// through info.ToRelease.
				this.HighlightFilterExpressions.AddOneWayTarget( innerDS.FilterExpressions );
				this.GroupDescriptions.AddOneWayTarget( innerDS.GroupDescriptions );
				this.SortDescriptions.AddOneWayTarget( innerDS.SortDescriptions );
				this.SummaryDescriptions.AddOneWayTarget( innerDS.SummaryDescriptions );

				info.ToRelease.Add( () =>
					{
					 	this.HighlightFilterExpressions.RemoveOneWayTarget( innerDS.FilterExpressions );
						this.GroupDescriptions.RemoveOneWayTarget( innerDS.GroupDescriptions );
						this.SortDescriptions.RemoveOneWayTarget( innerDS.SortDescriptions );
						this.SummaryDescriptions.RemoveOneWayTarget( innerDS.SummaryDescriptions );
					} );

				clone.FlushAutoRefresh();
				
				var pivoted2 = new Infragistics.Controls.DataSource.FlatDataProvider();
				pivoted2.TargetDataSource = ogDS;
				pivoted2.RightDataSource = clone;
				
				// Both providers left-join the original source to the clone on the label property.
				// The main provider keeps the left side's values on name collisions, and the
				// highlighting provider keeps the right, filtered values.
				prov.JoinType = Infragistics.Controls.DataSource.FlatDataProviderJoinType.Left;
				prov.RightDataSource = clone;
				prov.LeftJoinProperty = sortLabelProperty;
				prov.RightJoinProperty = sortLabelProperty;
				prov.JoinCollisionType = Infragistics.Controls.DataSource.FlatDataProviderJoinCollisionType.LeftOnly;

				pivoted2.JoinType = Infragistics.Controls.DataSource.FlatDataProviderJoinType.Left;
				pivoted2.RightDataSource = clone;
				pivoted2.LeftJoinProperty = sortLabelProperty;
				pivoted2.RightJoinProperty = sortLabelProperty;
				pivoted2.JoinCollisionType = Infragistics.Controls.DataSource.FlatDataProviderJoinCollisionType.RightOnly;

				info.Provider = prov;
				info.HighlightingProvider = pivoted2;
			}
		}

		/// <summary>
		/// Asks every rule for a primary axis label path and keeps the one from the rule with the
		/// strictly highest Priority that returns non-null. For example, priorities 1 "Name", 3
		/// null and 2 "Date" give "Date". A rule with priority -1 or lower is never chosen.
		/// </summary>
		private string ResolvePrimaryAxisLabel( DataSeriesAdapterRunContext context, DataSeriesAdapterProviderInfo info )
		{
			int priority = -1;
			string path = null;

			for ( int i = 0; i < this.Rules.Count; i++ )
			{
				var p = this.Rules[i].Priority;
				var currentPath = this.Rules[i].GetPrimaryAxisLabelsString(context);
				if (currentPath != null && p > priority)
				{
					path = currentPath;
					priority = p;
				}
			}

			return path;
		}

		/// <summary>
		/// Puts the aggregated provider under a fresh local source and a flat provider over that
		/// source. Post sort descriptions link to this outer source, so they apply after the inner
		/// source has grouped the data.
		/// </summary>
		private IDataSourceLocalDataProvider MakeFlat(DataSeriesAdapterProviderInfo info, Infragistics.Controls.DataSource.AggregatedDataProvider agg)
		{
			var ls = (Infragistics.Controls.DataSource.LocalDataSource)this.ExternalAdapter.GetLocalDataSource(null);
			ls.DataProvider = agg;

			var flat = new Infragistics.Controls.DataSource.FlatDataProvider();
			flat.TargetDataSource = ls;

			this.PostSortDescriptions.AddOneWayTarget( flat.TargetDataSource.SortDescriptions );
			
			info.ToRelease.Add( () =>
				{
					this.PostSortDescriptions.RemoveOneWayTarget( flat.TargetDataSource.SortDescriptions );
				});
			
			return flat;
		}

		/// <summary>
		/// Releases the provider and then drops it from the given cache. Callers must not be
		/// enumerating that dictionary while this runs.
		/// </summary>
		private void DestroyProvider( Dictionary<object, DataSeriesAdapterProviderInfo> providerCache, object dataSource, DataSeriesAdapterProviderInfo ret)
		{
			this.DestroyDataProvider( ret );

			providerCache.Remove( dataSource );
		}
		/// <summary>
		/// Runs each release action once and then clears the list, so destroying the same info
		/// again does not unlink the descriptions a second time. It also detaches update notifiers
		/// and the schema handler that CacheProvider attached.
		/// </summary>
		private void DestroyDataProvider( DataSeriesAdapterProviderInfo info )
		{
			if (info.ToRelease.Count > 0 )
			{
				for ( int i = 0; i < info.ToRelease.Count; i++ )
				{
					info.ToRelease[ i ].Invoke();
				}

				info.ToRelease.Clear();
			}

			var provider = info.Provider;
			provider.UpdateNotifier = null;
			provider.SchemaChanged -= this.Provider_SchemaChanged;

			var highlightProvider = info.HighlightingProvider;
			if (highlightProvider != null)
			{
				highlightProvider.UpdateNotifier = null;
				highlightProvider.SchemaChanged -= this.Provider_SchemaChanged;
			}
		}

		/// <summary>
		/// Lets a rule adapt a sub-collection at subPath using the same rules. Passing false for
		/// allowDataSource means only IDataSource sub-sources are aggregated. The parent provider
		/// is passed so that it is notified of updates.
		/// </summary>
		internal void RecurseRules( DataSeriesAdapterRunContext context, object subDataSource, string subPath, bool listenForSubPathChanges )
		{
			var info = this.GetProvider(subDataSource, false);
			this.CacheProvider(subDataSource, info, context.GetCurrentDataSource(), listenForSubPathChanges);

			context.PushDataSource( info.Provider );
			if (info.HighlightingProvider != null)
				context.PushHighlightingDataSource( info.HighlightingProvider );
			else
				context.PushHighlightingDataSource( null );


			// The path, data source and highlighting pushes are each popped below, which restores
			// the context for the calling rule.
			context.PushPath( subPath );

			this.RunRules( context );

			context.PopPath();
			context.PopDataSource();
			context.PopHighlightingDataSource();
		}

		/// <summary>
		/// Registers a provider the first time its key is seen and marks it in use. Later calls for
		/// a cached key do nothing, because GetProvider has already marked that entry.
		/// </summary>
		private void CacheProvider( object key, DataSeriesAdapterProviderInfo info, IDataSourceLocalDataProvider parentProvider, bool listenOnSub )
		{
			if (key != null && !this._cachedProviders.ContainsKey( key ))
			{
				// ProviderType is taken from the provider's actual class, which is what
				// GetProvider compares against on the next refresh.
				info.ProviderType = DataSeriesAdapterCachedProviderType.Simple;
				if ( info.Provider is Infragistics.Controls.DataSource.AggregatedDataProvider)
					info.ProviderType = DataSeriesAdapterCachedProviderType.Aggregated;
				else if ( info.Provider is Infragistics.Controls.DataSource.FlatDataProvider)
					info.ProviderType = DataSeriesAdapterCachedProviderType.Flat;

				info.InUse = true;
				this._cachedProviders.Add( key, info );
				info.Provider.SchemaChanged += this.Provider_SchemaChanged;
				if (info.HighlightingProvider != null)
				{
					info.HighlightingProvider.SchemaChanged += this.Provider_SchemaChanged;
				}

				// The parent provider's notifier reports changes to this adapter together with the
				// child provider.
				if (parentProvider != null)
				{
					var pUpdate = new DataSeriesAdapterUpdateNotifier( this, info.Provider );
					parentProvider.UpdateNotifier = pUpdate;
				}

				// When requested, the sub-source's own provider also reports its item changes,
				// which end in a full Refresh.
				if (listenOnSub)
				{
					var iUpdate = new DataSeriesAdapterUpdateNotifier( this, info.Provider );
					info.Provider.UpdateNotifier = iUpdate;
					if (info.HighlightingProvider != null)
					{
						var iUpdate2 = new DataSeriesAdapterUpdateNotifier( this, info.HighlightingProvider );
						info.HighlightingProvider.UpdateNotifier = iUpdate;
					}
				}
			}
		}

		/// <summary>
		/// Rebuilds after any schema change except one raised while a refresh is already running.
		/// </summary>
		private void Provider_SchemaChanged( object sender, DataSourceDataProviderSchemaChangedEventArgs args )
		{
			if (!this._duringRefresh)
			this.Refresh();
		}

		/// <summary>
		/// Every item-level change re-adapts everything; the provider, index and item arguments are
		/// not consulted.
		/// </summary>
		internal void OnProviderCleared(IDataSourceLocalDataProvider _provider)
		{
			this.Refresh();
		}

		internal void OnProviderItemInserted(IDataSourceLocalDataProvider _provider, int index, object newItem)
		{
			this.Refresh();
		}

		internal void OnProviderItemRemoved(IDataSourceLocalDataProvider _provider, int index, object oldItem)
		{
			this.Refresh();
		}

		internal void OnProviderItemSet(IDataSourceLocalDataProvider _provider, int index, object oldItem, object newItem)
		{
			this.Refresh();
		}

		/// <summary>
		/// Forwards the notification to the provider cached for dataSource, which must be a source
		/// that the last Refresh reached; other sources are ignored. A null dataSource makes
		/// Dictionary.ContainsKey throw ArgumentNullException.
		/// </summary>
		public void NotifyClearItems(object dataSource)
		{
			if (this._cachedProviders.ContainsKey(dataSource))
			{
				this._cachedProviders[dataSource].Provider.NotifyClearItems();
			}
		}

		/// <summary>
		/// Same lookup and forwarding as NotifyClearItems, passing the index and item through.
		/// </summary>
		public void NotifyInsertItem(object dataSource, int index, object newItem)
		{
			if (this._cachedProviders.ContainsKey(dataSource))
			{
				this._cachedProviders[dataSource].Provider.NotifyInsertItem(index, newItem);
			}
		}

		public void NotifyRemoveItem(object dataSource, int index, object oldItem)
		{
			if (this._cachedProviders.ContainsKey(dataSource))
			{
				this._cachedProviders[dataSource].Provider.NotifyRemoveItem(index, oldItem);
			}
		}
		
		public void NotifySetItem(object dataSource, int index, object oldItem, object newItem)
		{
			if (this._cachedProviders.ContainsKey(dataSource))
			{
				this._cachedProviders[dataSource].Provider.NotifySetItem(index, oldItem, newItem);
			}
		}
	}
}
