using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.DataSource.Implementation;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;

namespace Infragistics.Reveal.Controls.DataSource
{
	/// <summary>
	/// Represents a read-only data source defined from a an virtual data source.
	/// </summary>
	/// <seealso cref="BaseDataSource" />
	/// <seealso cref="IExternalVirtualDataSource" />
	/// <seealso cref="IEnumerable" />
	public class VirtualDataSource : BaseDataSource, IExternalVirtualDataSource, IEnumerable
	{
		/// <summary>
		/// Engine that holds the paging state and answers every lookup. The dependency properties
		/// below mirror its provider and page settings.
		/// </summary>
		Infragistics.Reveal.Controls.DataSource.Implementation.VirtualDataSource _VirtualDataSourceImplementation;
		internal Infragistics.Reveal.Controls.DataSource.Implementation.VirtualDataSource Implementation => _VirtualDataSourceImplementation;

        /// <summary>
        /// Initializes a new instance of the <see cref="VirtualDataSource" /> class.
        /// </summary>
		public VirtualDataSource()
			: this(new Infragistics.Reveal.Controls.DataSource.Implementation.VirtualDataSource())
		{
		}

		/// <summary>
		/// Wraps an existing engine. The handler is subscribed before the back-reference is set, so
		/// any change the engine raises from then on reaches this wrapper.
		/// </summary>
		internal VirtualDataSource(Infragistics.Reveal.Controls.DataSource.Implementation.VirtualDataSource VirtualDataSourceImpl)
			: base(VirtualDataSourceImpl)
		{
			_VirtualDataSourceImplementation = VirtualDataSourceImpl;
			if (_VirtualDataSourceImplementation != null)
			{
				((INotifyPropertyChanged)_VirtualDataSourceImplementation).PropertyChanged += _VirtualDataSourceImplementation_PropertyChanged;
			}
			OnCreateVirtualDataSource();
		}
		/// <summary>
		/// Name of the property currently being pushed into the engine. The engine change handler
		/// ignores an event with this name, so a write does not loop back into the same dependency
		/// property.
		/// </summary>
		internal string VirtualDataSourceCurrentlyWritingPropertyName { get; set; }

		private void OnCreateVirtualDataSource()
		{
			// Gives the engine a reference back to this wrapper.
			Implementation.ExternalVirtualDataSource = this;            
		}

		#region DependencyProperty: DataProvider, ActualDataProvider, PageSizeRequested, MaxCachedPages, ActualPageSize

		/// <summary>
		/// Identifies the <see cref = "DataProvider" /> dependency property.
		/// </summary>
		/// <value>
        /// Identifier for the <see cref = "DataProvider" /> dependency property.
        /// </value>
		public static readonly DependencyProperty DataProviderProperty =
			DependencyProperty.Register("DataProvider", typeof(IDataSourceVirtualDataProvider), typeof(VirtualDataSource),
				new PropertyMetadata(null, (sender, e) =>
				{
					// Marks the property as being written so the engine's echo is ignored, then
					// clears the mark. The page settings below use the same pattern.
					IDataSourceVirtualDataProvider newValue = (IDataSourceVirtualDataProvider)e.NewValue;

					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = "DataProvider";
					((VirtualDataSource)sender)._VirtualDataSourceImplementation.DataProvider = newValue;
					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets or sets the data provider.
		/// </summary>
		public IDataSourceVirtualDataProvider DataProvider
		{
			get { return (IDataSourceVirtualDataProvider)GetValue(DataProviderProperty); }
			set { this.SetValue(DataProviderProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "ActualDataProvider" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "ActualDataProvider" /> dependency property.
		/// </value>
		public static readonly DependencyProperty ActualDataProviderProperty =
			DependencyProperty.Register("ActualDataProvider", typeof(IDataSourceVirtualDataProvider), typeof(VirtualDataSource),
				new PropertyMetadata(null, (sender, e) =>
				{
					IDataSourceVirtualDataProvider newValue = (IDataSourceVirtualDataProvider)e.NewValue;

					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = "ActualDataProvider";
					((VirtualDataSource)sender)._VirtualDataSourceImplementation.ActualDataProvider = newValue;
					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets the actual data provider.
		/// </summary>
		public IDataSourceVirtualDataProvider ActualDataProvider
		{
			get { return (IDataSourceVirtualDataProvider)GetValue(ActualDataProviderProperty); }
			internal set { this.SetValue(ActualDataProviderProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "PageSizeRequested" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "PageSizeRequested" /> dependency property.
		/// </value>
		public static readonly DependencyProperty PageSizeRequestedProperty =
			DependencyProperty.Register("PageSizeRequested", typeof(int), typeof(VirtualDataSource),
				new PropertyMetadata(0, (sender, e) =>
				{
					// No range check is made here. Any int, including zero or a negative value, is
					// handed to the engine unchanged.
					int newValue = (int)e.NewValue;

					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = "PageSizeRequested";
					((VirtualDataSource)sender)._VirtualDataSourceImplementation.PageSizeRequested = newValue;
					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets or sets the page size requested.
		/// </summary>
		public int PageSizeRequested
		{
			get { return (int)GetValue(PageSizeRequestedProperty); }
			set { this.SetValue(PageSizeRequestedProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "MaxCachedPages" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "MaxCachedPages" /> dependency property.
		/// </value>
		public static readonly DependencyProperty MaxCachedPagesProperty =
			DependencyProperty.Register("MaxCachedPages", typeof(int), typeof(VirtualDataSource),
				new PropertyMetadata(0, (sender, e) =>
				{
					// As with the page size, the value reaches the engine without any range check.
					int newValue = (int)e.NewValue;

					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = "MaxCachedPages";
					((VirtualDataSource)sender)._VirtualDataSourceImplementation.MaxCachedPages = newValue;
					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets or sets the maximum number of pages to cache.
		/// </summary>
		public int MaxCachedPages
		{
			get { return (int)GetValue(MaxCachedPagesProperty); }
			set { this.SetValue(MaxCachedPagesProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "ActualPageSize" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "ActualPageSize" /> dependency property.
		/// </value>
		public static readonly DependencyProperty ActualPageSizeProperty =
			DependencyProperty.Register("ActualPageSize", typeof(int), typeof(VirtualDataSource),
				new PropertyMetadata(0, (sender, e) =>
				{
					// ActualPageSize has only an internal setter, but its callback still writes to
					// the engine. A value set from inside the assembly is therefore pushed back
					// like the public settings.
					int newValue = (int)e.NewValue;

					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = "ActualPageSize";
					((VirtualDataSource)sender)._VirtualDataSourceImplementation.ActualPageSize = newValue;
					((VirtualDataSource)sender).VirtualDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets the actual page size.
		/// </summary>
		public int ActualPageSize
		{
			get { return (int)GetValue(ActualPageSizeProperty); }
			internal set { this.SetValue(ActualPageSizeProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "IsItemIndexLookupSupported" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "IsItemIndexLookupSupported" /> dependency property.
		/// </value>
		public static readonly DependencyProperty IsItemIndexLookupSupportedProperty =
			DependencyProperty.Register("IsItemIndexLookupSupported", typeof(bool), typeof(VirtualDataSource),
				new PropertyMetadata(false)
			);

        /// <summary>
        /// Gets a value indicating whether the index of a given item can be quickly found.
        /// If this is supported the IndexOfItem has a fast implemenation, otherwise the IndexOfItem has a slow iterative implementation.
        /// </summary>
        public bool IsItemIndexLookupSupported => (bool)GetValue(IsItemIndexLookupSupportedProperty);

		/// <summary>
		/// Identifies the <see cref = "IsKeyIndexLookupSupported" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "IsKeyIndexLookupSupported" /> dependency property.
		/// </value>
		public static readonly DependencyProperty IsKeyIndexLookupSupportedProperty =
			DependencyProperty.Register("IsKeyIndexLookupSupported", typeof(bool), typeof(VirtualDataSource),
				new PropertyMetadata(false)
			);

        /// <summary>
        /// Gets a value indicating whether the index of a given key can be quickly found.
        /// If this is supported the IndexOfKey has a fast implemenation, otherwise the IndexOfKey has a slow iterative implementation.
        /// </summary>
        public bool IsKeyIndexLookupSupported => (bool)GetValue(IsKeyIndexLookupSupportedProperty);

		#endregion

		/// <summary>
		/// Copies engine-side changes into the matching dependency properties. Any other name is
		/// ignored.
		/// </summary>
		private void _VirtualDataSourceImplementation_PropertyChanged(object sender, PropertyChangedEventArgs args)
		{
			// Skips the echo of a value this wrapper is itself writing into the engine.
			if (args.PropertyName == VirtualDataSourceCurrentlyWritingPropertyName)
				return;
			switch (args.PropertyName)
			{
				case "DataProvider":
					DataProvider = _VirtualDataSourceImplementation.DataProvider;
					break;
				case "ActualDataProvider":
					ActualDataProvider = _VirtualDataSourceImplementation.ActualDataProvider;
					break;
				case "PageSizeRequested":
					PageSizeRequested = _VirtualDataSourceImplementation.PageSizeRequested;
					break;
				case "MaxCachedPages":
					MaxCachedPages = _VirtualDataSourceImplementation.MaxCachedPages;
					break;
				case "ActualPageSize":
					ActualPageSize = _VirtualDataSourceImplementation.ActualPageSize;
					break;
				case "IsItemIndexLookupSupported":
					SetValue(IsItemIndexLookupSupportedProperty, _VirtualDataSourceImplementation.IsItemIndexLookupSupported);
					break;
				case "IsKeyIndexLookupSupported":
					SetValue(IsKeyIndexLookupSupportedProperty, _VirtualDataSourceImplementation.IsKeyIndexLookupSupported);
					break;
				default:
					break;
			}
		}

        #region Methods

        /// <summary>
        /// Determines whether the specified item is a placeholder item that needs lazy loading.
        /// </summary>
        /// <param name="index">The index.</param>
        /// <returns><c>true</c> if [is place holder item]; otherwise, <c>false</c>.</returns>
        public override bool IsPlaceholderItem(int index)
        {
            // Placeholder checks and all lookups below go straight to the engine.
            return _VirtualDataSourceImplementation.IsPlaceholderItem(index);
        }

        /// <summary>
        /// Gets the item at the specified index within the data source.
        /// </summary>
        public override object GetItemAtIndex(int index)
        {
            return _VirtualDataSourceImplementation.GetItemAtIndex(index);
        }

        /// <summary>
        /// Gets the item property at the specified index within the data source.
        /// </summary>
        public override object GetItemPropertyAtIndex(int index, string valueName)
        {
            return _VirtualDataSourceImplementation.GetItemPropertyAtIndex(index, valueName);
        }

        /// <summary>
        /// Gets the number of unrealized items in this data source.
        /// </summary>
        /// <returns>The number of unrealized items.</returns>
        public virtual int GetUnrealizedCount()
        {
            // Virtual so a derived class can report its own count; the default asks the engine.
            return _VirtualDataSourceImplementation.GetUnrealizedCount();
        }

        /// <summary>
        /// Returns the index of the item in the data source.
        /// </summary>
        public override int IndexOfItem(object item)
        {
            return _VirtualDataSourceImplementation.IndexOfItem(item);
        }

        /// <summary>
        /// Returns the index of the specified key within the data source.
        /// </summary>
        /// <param name="key">The key values to search for.</param>
        public override int IndexOfKey(object[] key)
        {
            return _VirtualDataSourceImplementation.IndexOfKey(key);
        }

        /// <summary>
        /// Resolves the the current data provider used by this data source.
        /// </summary>
        protected virtual IDataSourceVirtualDataProvider ResolveDataProviderOverride()
        {
            // Returns null unless a derived class supplies a provider.
            return null;
        }

        /// <summary>
        /// Reachable only through the interface, and it always routes to the overridable method.
        /// </summary>
        IDataSourceVirtualDataProvider IExternalVirtualDataSource.ResolveDataProvider()
        {
            return ResolveDataProviderOverride();
        }

        #endregion
        #region IEnumarable

        /// <summary>
        /// Returns an enumerator for this collection.
        /// </summary>
        public IEnumerator GetEnumerator()
        {
            // The requested visible range starts as 0..pageSize. It slides by one only after the
            // enumeration passes its end.
            int pageSize = ActualPageSize;
            int desiredFirstIndex = 0;
            int desiredLastIndex = desiredFirstIndex + pageSize;
            // ActualCount is read again on every step, so the loop follows the count as it stands
            // when each item is requested.
            for (int i = 0; i < ActualCount; i++)
            {
                yield return GetItemAtIndex(i);
                // Example with pageSize 50: nothing is requested for items 0 to 50. After item 51
                // the range becomes 1..51, and after item 52 it becomes 2..52. From then on the
                // range ends at the item just returned and starts pageSize items earlier. With
                // pageSize 0 the range is the single index i..i from item 1 on.
                if (i > desiredLastIndex)
                {
                    // This runs after the yield, so the range moves only when the caller asks for
                    // the next item.
                    desiredFirstIndex++;
                    desiredLastIndex++;
                    FirstVisibleIndexRequested = desiredFirstIndex;
                    LastVisibleIndexRequested = desiredLastIndex;
                }
            }
        }
        #endregion

        /// <summary>
        /// Reachable only through the interface. It calls the override, which does nothing unless a
        /// derived class supplies the reset.
        /// </summary>
        void IExternalVirtualDataSource.ResetCache()
        {
            ResetCacheOverride();
        }

        /// <summary>
        /// Resets the cache.
        /// </summary>
        protected virtual void ResetCacheOverride()
		{
        }
    }
}
