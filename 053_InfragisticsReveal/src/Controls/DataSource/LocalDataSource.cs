using Infragistics.Reveal.Controls.DataSource.Implementation;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;

namespace Infragistics.Reveal.Controls.DataSource
{
	/// <summary>
	/// Represents a read-only data source defined from a an in-memory local data source.
	/// </summary>
	/// <seealso cref="BaseDataSource" />
	/// <seealso cref="IExternalLocalDataSource" />
	/// <seealso cref="IEnumerable" />
	public class LocalDataSource : BaseDataSource, IExternalLocalDataSource, IEnumerable
	{
		/// <summary>
		/// Engine that holds the state and answers every lookup. The dependency properties below
		/// mirror the engine's DataProvider, ActualDataProvider and ItemsSource.
		/// </summary>
		Infragistics.Reveal.Controls.DataSource.Implementation.LocalDataSource _LocalDataSourceImplementation;
		internal Infragistics.Reveal.Controls.DataSource.Implementation.LocalDataSource Implementation => _LocalDataSourceImplementation;

        /// <summary>
        /// Initializes a new instance of the <see cref="LocalDataSource" /> class.
        /// </summary>
		public LocalDataSource()
			: this(new Infragistics.Reveal.Controls.DataSource.Implementation.LocalDataSource())
		{
		}

		/// <summary>
		/// Wraps an existing engine, which Clone relies on. The handler is subscribed before the
		/// back-reference is set, so any change the engine raises from then on reaches this
		/// wrapper.
		/// </summary>
		internal LocalDataSource(Infragistics.Reveal.Controls.DataSource.Implementation.LocalDataSource LocalDataSourceImpl)
			: base(LocalDataSourceImpl)
		{
			_LocalDataSourceImplementation = LocalDataSourceImpl;
			if (_LocalDataSourceImplementation != null)
			{
				((INotifyPropertyChanged)_LocalDataSourceImplementation).PropertyChanged += _LocalDataSourceImplementation_PropertyChanged;
			}
			// Gives the engine a reference back to this wrapper.
			OnCreateLocalDataSource();
		}
		/// <summary>
		/// Name of the property currently being pushed into the engine. The engine change handler
		/// ignores an event with this name, so a write does not bounce back into the same
		/// dependency property.
		/// </summary>
		internal string LocalDataSourceCurrentlyWritingPropertyName { get; set; }

		private void OnCreateLocalDataSource()
		{
			Implementation.ExternalLocalDataSource = this;            
		}

		#region DependencyProperty: DataProvider, ActualDataProvider, ItemsSource, IsUpdatedSupported

		/// <summary>
		/// Identifies the <see cref = "DataProvider" /> dependency property.
		/// </summary>
		/// <value>
        /// Identifier for the <see cref = "DataProvider" /> dependency property.
        /// </value>
		public static readonly DependencyProperty DataProviderProperty =
			DependencyProperty.Register("DataProvider", typeof(IDataSourceLocalDataProvider), typeof(LocalDataSource),
				new PropertyMetadata(null, (sender, e) =>
				{
					// Marks the property as being written so the engine's own PropertyChanged for
					// it is ignored, then clears the mark. Every synced property follows this
					// pattern.
					IDataSourceLocalDataProvider newValue = (IDataSourceLocalDataProvider)e.NewValue;

					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = "DataProvider";
					((LocalDataSource)sender)._LocalDataSourceImplementation.DataProvider = newValue;
					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets or sets the data provider.
		/// </summary>
		public IDataSourceLocalDataProvider DataProvider
		{
			get { return (IDataSourceLocalDataProvider)GetValue(DataProviderProperty); }
			set { this.SetValue(DataProviderProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "ActualDataProvider" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "ActualDataProvider" /> dependency property.
		/// </value>
		public static readonly DependencyProperty ActualDataProviderProperty =
			DependencyProperty.Register("ActualDataProvider", typeof(IDataSourceLocalDataProvider), typeof(LocalDataSource),
				new PropertyMetadata(null, (sender, e) =>
				{
					IDataSourceLocalDataProvider newValue = (IDataSourceLocalDataProvider)e.NewValue;

					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = "ActualDataProvider";
					((LocalDataSource)sender)._LocalDataSourceImplementation.ActualDataProvider = newValue;
					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets the actual data provider.
		/// </summary>
		public IDataSourceLocalDataProvider ActualDataProvider
		{
			get { return (IDataSourceLocalDataProvider)GetValue(ActualDataProviderProperty); }
			internal set { this.SetValue(ActualDataProviderProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "ItemsSource" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "ItemsSource" /> dependency property.
		/// </value>
		public static readonly DependencyProperty ItemsSourceProperty =
			DependencyProperty.Register("ItemsSource", typeof(IEnumerable), typeof(LocalDataSource),
				new PropertyMetadata(null, (sender, e) =>
				{
					IEnumerable newValue = (IEnumerable)e.NewValue;

					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = "ItemsSource";
					((LocalDataSource)sender)._LocalDataSourceImplementation.ItemsSource = newValue;
					((LocalDataSource)sender).LocalDataSourceCurrentlyWritingPropertyName = null;
				})
			);

		/// <summary>
		/// Gets or sets the items source.
		/// </summary>
		public IEnumerable ItemsSource
		{
			get { return (IEnumerable)GetValue(ItemsSourceProperty); }
			set { this.SetValue(ItemsSourceProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref = "IsItemIndexLookupSupported" /> dependency property.
		/// </summary>
		/// <value>
		/// Identifier for the <see cref = "IsItemIndexLookupSupported" /> dependency property.
		/// </value>
		public static readonly DependencyProperty IsItemIndexLookupSupportedProperty =
			DependencyProperty.Register("IsItemIndexLookupSupported", typeof(bool), typeof(LocalDataSource),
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
			DependencyProperty.Register("IsKeyIndexLookupSupported", typeof(bool), typeof(LocalDataSource),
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
		private void _LocalDataSourceImplementation_PropertyChanged(object sender, PropertyChangedEventArgs args)
		{
			// Skips the echo of a value this wrapper is itself writing into the engine.
			if (args.PropertyName == LocalDataSourceCurrentlyWritingPropertyName)
				return;
			switch (args.PropertyName)
			{
				case "DataProvider":
					// Setting the dependency property runs its callback, which writes the value
					// back to the engine under the marker. Any echo from the engine therefore
					// stops at the check above.
					DataProvider = _LocalDataSourceImplementation.DataProvider;
					break;
				case "ActualDataProvider":
					ActualDataProvider = _LocalDataSourceImplementation.ActualDataProvider;
					break;
				case "ItemsSource":
					ItemsSource = _LocalDataSourceImplementation.ItemsSource;
					break;
				case "IsItemIndexLookupSupported":
					SetValue(IsItemIndexLookupSupportedProperty, _LocalDataSourceImplementation.IsItemIndexLookupSupported);
					break;
				case "IsKeyIndexLookupSupported":
					SetValue(IsKeyIndexLookupSupportedProperty, _LocalDataSourceImplementation.IsKeyIndexLookupSupported);
					break;
				default:
					break;
			}
		}

        #region Methods
        /// <summary>
        /// Gets the item at the specified index within the data source.
        /// </summary>
        public override object GetItemAtIndex(int index)
        {
            // Lookups go straight to the engine; the dependency properties are not consulted.
            return _LocalDataSourceImplementation.GetItemAtIndex(index);
        }

        /// <summary>
        /// Gets the item property at the specified index within the data source.
        /// </summary>
        public override object GetItemPropertyAtIndex(int index, string valueName)
        {
            return _LocalDataSourceImplementation.GetItemPropertyAtIndex(index, valueName);
        }

        /// <summary>
        /// Returns the index of the item in the data source.
        /// </summary>
        public override int IndexOfItem(object item)
        {
            return _LocalDataSourceImplementation.IndexOfItem(item);
        }

        /// <summary>
        /// Returns the index of the specified key within the data source.
        /// </summary>
        /// <param name="key">The key values to search for.</param>
        public override int IndexOfKey(object[] key)
        {
            return _LocalDataSourceImplementation.IndexOfKey(key);
        }

        /// <summary>
        /// Resolves the data provider for this instance.
        /// </summary>
        public IDataSourceLocalDataProvider ResolveDataProvider()
        {
            // When the engine already has a provider and DataProvider is still unset, that
            // provider is copied into both dependency properties. The engine's provider is
            // returned either way.
            if (Implementation.DataProvider != null)
            {
                if (this.DataProvider == null)
                {
                    this.DataProvider = Implementation.DataProvider;
                    this.ActualDataProvider = Implementation.DataProvider;
                }
                return Implementation.DataProvider;
            }
            else
            {
                // A new provider is created on every call and is stored neither in the engine nor
                // in either property.
                return new DataSourceLocalDataProvider();
            }
        }
        #endregion

        #region IEnumarable

        /// <summary>
        /// Returns an enumerator for this collection.
        /// </summary>
        public IEnumerator GetEnumerator()
        {
            // ActualCount is read again on every step, so the enumeration follows the count as it
            // stands when each item is requested.
            for (int i = 0; i < ActualCount; i++)
            {
                yield return GetItemAtIndex(i);
            }
        }
        #endregion

        #region Clone

        /// <summary>
        /// Returns a copy of the current data source.
        /// </summary>
        public override IDataSource Clone()
        {
            // The cast goes through object so whatever type the engine's Clone declares can be
            // converted. The new wrapper's constructor sets no dependency properties, so they stay
            // at their defaults until its engine raises changes.
            return new LocalDataSource((Infragistics.Reveal.Controls.DataSource.Implementation.LocalDataSource)(object)Implementation.Clone());
        }

	    #endregion
	}
}
