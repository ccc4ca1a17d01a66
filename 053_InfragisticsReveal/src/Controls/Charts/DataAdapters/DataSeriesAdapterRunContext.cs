using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Controls.DataSource;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters
{
    /// <summary>
    /// Provides information and methods to execute a <see cref="DataSeriesAdapter"/>.
    /// </summary>
    [System.Runtime.CompilerServices.DontHide]
    [System.Runtime.CompilerServices.DontObfuscate]
    public class DataSeriesAdapterRunContext
    {
        #region Fields
        private Implementation.DataSeriesCollection _dataSeries;
        private System.Collections.Generic.Stack<IDataSourceLocalDataProvider> _dataSources;
        private System.Collections.Generic.Stack<IDataSourceLocalDataProvider> _highlightingDataSources;
        private System.Collections.Generic.Stack<string> _paths;
        private System.Collections.Generic.Stack<string> _parentTitles;
        
        string[] _includedProperties;
        string[] _excludedProeprties;
        HashSet<DataSeriesType> _supportedSeriesMap;
        #endregion

        #region Constructor
        /// <summary>
        /// The owner must be an Implementation.DataSeriesAdapter, or this cast throws. The property
        /// filters are read once here, so later changes to the owner's filters are not seen by this
        /// context.
        /// </summary>
        internal DataSeriesAdapterRunContext(Object owner)
        {
            Owner = (Implementation.DataSeriesAdapter)owner;
            this.Analyzer = new DataSeriesDataProviderAnalyzer(this);
            Analyzer.IncludedProperties = Owner.IncludedProperties;
            Analyzer.ExcludedProperties = Owner.ExcludedProperties;
            _dataSeries = new Implementation.DataSeriesCollection();
            _dataSources = new Stack<IDataSourceLocalDataProvider>();
            _highlightingDataSources = new Stack<IDataSourceLocalDataProvider>();
            _paths = new Stack<string>();
            _parentTitles = new Stack<string>();
            _includedProperties = Owner.IncludedProperties;
            _excludedProeprties = Owner.ExcludedProperties;
            // A null map means the owner puts no limit on series types, so HasValidType accepts
            // any type.
            _supportedSeriesMap = null;
            if (Owner.SupportedSeriesTypes != null)
            {
                _supportedSeriesMap = new HashSet<DataSeriesType>();
                for (int i = 0; i < Owner.SupportedSeriesTypes.Length; i++)
                {
                    _supportedSeriesMap.Add(Owner.SupportedSeriesTypes[i]);
                }
            }
        }
        #endregion
        #region Properties
        Implementation.DataSeriesAdapter Owner { get; set; }
        /// <summary>
        /// Gets the data provder <see cref="DataSeriesDataProviderAnalyzer"/>.
        /// </summary>
        public DataSeriesDataProviderAnalyzer Analyzer { get; set; }

        #endregion
        #region Public Methods

        #region GetSubDataSource

        /// <summary>
        /// Gets a <see cref="IDataSourceLocalDataProvider"/> for the specified path relative to the current path.
        /// </summary>
        /// <param name="itemsSource">The root of the path to be retrieved.</param>
        /// <param name="path">A path relative to the current path.</param>
        /// <returns>A <see cref="IDataSourceLocalDataProvider"/>.</returns>
        public IDataSourceLocalDataProvider GetSubProvider(Object itemsSource, string path)
        {
            // Every call pushes exactly one entry onto each of the data-source, highlighting and
            // path stacks. Each call must be matched by one PopSubProvider, or the stacks drift
            // out of step.
            var sub = Owner.GetProvider(itemsSource, false);
            this.PushDataSource(sub.Provider);
            if (sub.HighlightingProvider != null)
                this.PushHighlightingDataSource(sub.HighlightingProvider);
            else
				this.PushHighlightingDataSource(null);
            this.PushPath(path);
            return sub.Provider;
        }

        /// <summary>
        /// Pops the last sub provider off the provider context.
        /// </summary>
        public void PopSubProvider()
        {
            this.PopDataSource();
            this.PopHighlightingDataSource();
            this.PopPath();
        }
        #endregion

        #region Localize
        internal string Localize(string localizationId, string defaultString)
        {
            return Owner.Localize(localizationId, defaultString);
        }
        #endregion

        #region RecurseRules
        /// <summary>
        /// Recurses the rules for the specified sub data source. 
        /// </summary>
        /// <param name="subDataSource">the data source to be recursed</param>
        /// <param name="subPath">The path of the data source.</param>
        /// <param name="listenForSubPathChanges">Whether to listen for changes to the path of the data source.</param>
        public void RecurseRules(Object subDataSource, string subPath, bool listenForSubPathChanges)
        {
            Owner.RecurseRules(this, subDataSource, subPath, listenForSubPathChanges);
        }
        #endregion

        #endregion
        #region Public Properties
        /// <summary>
        /// Gets the the included properties of the data source analyzer.
        /// </summary>
        public string[] IncludedProperties { get { return _includedProperties; } }

        /// <summary>
        /// Gets the the excluded properties of the data source analyzer.
        /// </summary>
        public string[] ExcludedProperties { get { return _excludedProeprties; } }
        #endregion
        #region Internal Methods
        #region Data Source

        /// <summary>
        /// Gets the <see cref="IDataSourceLocalDataProvider"/> at the current path.
        /// </summary>
        public IDataSourceLocalDataProvider GetCurrentDataSource()
        {
            // Peek throws when the stack is empty, so a data source has to be pushed before this
            // is called.
            return _dataSources.Peek();
        }
        /// <summary>
        /// Gets the highlighting <see cref="IDataSourceLocalDataProvider"/> at the current path.
        /// </summary>
        public IDataSourceLocalDataProvider GetCurrentHighlightingDataSource()
        {
            return _highlightingDataSources.Peek();
        }

        /// <summary>
        /// Pushes a <see cref="IDataSourceLocalDataProvider"/> to the context.
        /// </summary>
        public void PushDataSource(IDataSourceLocalDataProvider dataSource)
        {
            _dataSources.Push(dataSource);
        }
        /// <summary>
        /// Pushes a highlighting <see cref="IDataSourceLocalDataProvider"/> to the context.
        /// </summary>
        public void PushHighlightingDataSource(IDataSourceLocalDataProvider highlightingDataSource)
        {
            _highlightingDataSources.Push(highlightingDataSource);
        }

        
        /// <summary>
        /// Determines whether the specified dataseries has a valid type.
        /// </summary>
        /// <param name="dataSeries">The dataseries which is to be checked.</param>
        /// <returns>True if type is valid; otherwise false.</returns>
        public bool HasValidType(Controls.Charts.DataAdapters.DataSeries dataSeries)
        {
            if (_supportedSeriesMap == null)
                return true;
            // Only the series' SuggestedSeries is checked against the allowed types.
            if (_supportedSeriesMap.Contains(dataSeries.SuggestedSeries))
                return true;
            return false;
        }

        /// <summary>
        /// Pops the <see cref="IDataSourceLocalDataProvider"/> at the current path.
        /// </summary>
        /// <returns><see cref="IDataSourceLocalDataProvider"/> at the current path</returns>
        public Object PopDataSource()
        {
            return _dataSources.Pop();
        }

        /// <summary>
        /// Pops the highlighting <see cref="IDataSourceLocalDataProvider"/> at the current path.
        /// </summary>
        /// <returns><see cref="IDataSourceLocalDataProvider"/> at the current path</returns>
        public Object PopHighlightingDataSource()
        {
            return _highlightingDataSources.Pop();
        }
        #endregion

        #region Data Path
        /// <summary>
        /// Gets the current data path segment.
        /// </summary>
        /// <returns>the current data path segment.</returns>
        public string GetCurrentPathSegment()
        {
            return _paths.Peek();
        }

        /// <summary>
        /// Gets the full data path.
        /// </summary>
        /// <returns>the full data path</returns>
        public string GetCurrentPath()
        {
            // A Stack enumerates from the most recently pushed item, so it is reversed to put the
            // outermost segment first. For example, pushing "a" and then "b" gives "a.b".
            string retVal = "";
            bool isFirst = true;
            foreach (string path in _paths.Reverse())
            {
                if (isFirst)
                    isFirst = false;
                else
                    retVal += ".";
                retVal += path;
            }
            return retVal;
        }

        /// <summary>
        /// Gets the parent title
        /// </summary>
        /// <returns>The parent title</returns>
        public string GetParentTitle()
        {
            // Unlike the other getters, this one returns null on an empty stack instead of
            // throwing.
            if (_parentTitles.Count == 0)
                return null;
            return _parentTitles.Peek();
        }

        /// <summary>
        /// Pushes the specified path segment to the context.
        /// </summary>
        /// <param name="path">The path segment to push</param>
        public void PushPath(string path)
        {
            _paths.Push(path);
        }

        /// <summary>
        /// Pops the last path segment off the context.
        /// </summary>
        /// <returns>The path that is popped</returns>
        public Object PopPath()
        {
            return _paths.Pop();
        }

        /// <summary>
        /// Pushes the parent title to the context.
        /// </summary>
        /// <param name="parentTitle">The parent title to push</param>
        public void PushParentTitle(string parentTitle)
        {
            _parentTitles.Push(parentTitle);
        }

        /// <summary>
        /// Pops the parent title off the context.
        /// </summary>
        /// <returns>The parent title that is popped</returns>
        public Object PopParentTitle()
        {
            return _parentTitles.Pop();
        }
        #endregion

        #region DataSeries
        /// <summary>
        /// Fills in only the values the rule left unset, so anything the rule set itself is kept. A
        /// Priority of -1 means "not set" and takes the rule's priority.
        /// </summary>
        private void PopulateDataSeries(Controls.Charts.DataAdapters.DataSeries dataSeries, IDataSeriesAdapterRule rule)
        {
            if (dataSeries.Priority == -1)
                dataSeries.Priority = rule.Priority;
            if (dataSeries.DataPath == null)
                dataSeries.DataPath = GetCurrentPath();
            // Needs a current data source to be pushed, because the Peek inside
            // GetCurrentDataSource throws on an empty stack.
            if (dataSeries.Data == null)
                dataSeries.Data = GetCurrentDataSource().ItemsSource;
            if (dataSeries.HighlightedData == null)
            {
                var ds = GetCurrentHighlightingDataSource();
                // The entry can be a null placeholder from GetSubProvider. In that case
                // HighlightedData stays null.
                if (ds != null)
					dataSeries.HighlightedData = ds.ItemsSource;
            }
        }

        /// <summary>
        /// Adds the specified <see cref="DataSeries"/> to the list of <see cref="DataSeries"/> created by the analysis.
        /// </summary>
        /// <param name="dataSeries">The <see cref="DataSeries"/> to be added</param>
        public void AddDataSeries(Controls.Charts.DataAdapters.DataSeries dataSeries, IDataSeriesAdapterRule rule)
        {
            // Defaults are filled in before the series is stored, so listeners on the collection
            // see it already complete.
            PopulateDataSeries(dataSeries, rule);
            _dataSeries.Add(dataSeries);
        }

        /// <summary>
        /// Removes the specified <see cref="DataSeries"/> from the list of <see cref="DataSeries"/> created by the analysis.
        /// </summary>
        /// <param name="dataSeries">The <see cref="DataSeries"/> to be removed.</param>
        public void RemoveDataSeries(Controls.Charts.DataAdapters.DataSeries dataSeries)
        {
            // Unlike AddDataSeries and InsertDataSeries, no defaults are applied here; the series
            // is only removed.
            _dataSeries.Remove(dataSeries);
        }

        /// <summary>
        /// Inserts the specified <see cref="DataSeries"/> at the specified index in the list of <see cref="DataSeries"/> created by the analysis.
        /// </summary>
        public void InsertDataSeries(int index, Controls.Charts.DataAdapters.DataSeries dataSeries, IDataSeriesAdapterRule rule)
        {
            PopulateDataSeries(dataSeries, rule);
            _dataSeries.Insert(index, dataSeries);
        }


        /// <summary>
        /// Removes all of the <see cref="DataSeries"/> from the list of <see cref="DataSeries"/> created by the analysis.
        /// </summary>
        public void ClearDataSeries()
        {
            _dataSeries.Clear();
        }


        /// <summary>
        /// Gets the number of <see cref="DataSeries"/> in the list of <see cref="DataSeries"/> created by the analysis.
        /// </summary>
        /// <returns>the number of <see cref="DataSeries"/> in the analysis</returns>
        public int GetDataSeriesCount()
        {
            return _dataSeries.Count;
        }
        /// <summary>
        /// Gets a <see cref="DataSeries"/>.
        /// </summary>
        /// <param name="index">the index of the <see cref="DataSeries"/> to be retrieved</param>
        public DataSeries GetDataSeriesAt(int index)
        {
            return _dataSeries[index];
        }
        #endregion
        #endregion

    }
}
