using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Infragistics.ReportPlus.Builds;
using Infragistics.ReportPlus.Common.Excel;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.DashboardModel.Enums;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Represents a GlobalFilter which gets its values from a data source
	/// </summary>
	public abstract class DataSourceBasedGlobalFilter
		: GlobalFilter
	{
		#region Properties

		/// <summary>
		/// Gets a read-only boolean specifying whether this global filter obtains its values from a data source.
		/// </summary>
		public sealed override bool UseDataSource
		{
			get { return true; }
		}

		/// <summary>
		/// Sets the UseDataSourceForSelect property of this global filter.
		/// </summary>
		/// <param name="usesDataSourceForSelect">True if values are obtained from data source.</param>
		public void UseDataSourceForSelect(bool usesDataSourceForSelect)
		{
			this.NonDefaultPropertyValues[UseDataSourceForSelectProperty] = usesDataSourceForSelect;
		}

		/// <summary>
		/// Gets a read-only boolean that specifies whether this global filter uses a static selection.
		/// </summary>
		public bool UsesStaticSelection
		{
			get
			{
				// Static binding items make this true regardless of the selection type.
				return this.UseStaticBindingItems
					? true
					: ((IGlobalFilter)this).SelectionType == GlobalFilterSelectionType.StaticSelection;
			}
		}

		/// <summary>
		/// Gets the list of items that this global filter displays to the end-user for a static selection.
		/// </summary>
		public ModelObservableCollection<GlobalFilterItem> SelectionValues
		{
			get
			{
				return this.GetRequiredItemsCollection<GlobalFilterItem>();
			}
		}

		/// <summary>
		/// Gets the list of items that this global filter displays to the end-user when using a static selection with <see cref="UseDataSourceForSelect"/> false.
		/// </summary>
		public ModelObservableCollection<GlobalFilterItem> StaticSelectionItems
		{
			get
			{
				return this.GetRequiredItemsCollection<GlobalFilterItem>();
			}
		}

		/// <summary>
		/// Sets the <see cref="UseStaticBindingItems"/> value for this global filter's binding to the given value.
		/// </summary>
		public void UseStaticBindingItemsForBinding(bool useStaticBindingItems)
		{
			this.NonDefaultPropertyValues[FilterUseStaticBindingsKey] = useStaticBindingItems;
		}

		/// <summary>
		/// Sets the <see cref="SelectedFilterKey"/> value for this global filter's binding to the given value.
		/// </summary>
		public void UseSelectedFilterKeyForBinding(string selectedBinding)
		{
			// Null removes the key instead of storing null.
			if(selectedBinding == null)
			{
				this.NonDefaultPropertyValues.Remove(FilterSelectedKeyProperty);
			}
			else
			{
				this.NonDefaultPropertyValues[FilterSelectedKeyProperty] = selectedBinding;
			}
		}

		/// <summary>
		/// Sets the <see cref="AllowUserToFilterOnKey"/> value for this global filter's binding to the given value.
		/// </summary>
		/// <param name="allowUserFilterOnKey">True if <see cref="AllowUserToFilterOnKey"/> should be set to true.</param>
		public void AllowUserToFilterOnKeyForBinding(bool allowUserFilterOnKey)
		{
			this.NonDefaultPropertyValues[FilterAllowKeyFilterProperty] = allowUserFilterOnKey;
		}

		/// <summary>
		/// Gets a boolean that specifies whether this global filter uses static bindings.
		/// </summary>
		public bool UseStaticBindingItems
		{
			get
			{
				bool useStaticBindingItems = false;
				// False when the key was never set.
				if(this.NonDefaultPropertyValues.ContainsKey(FilterUseStaticBindingsKey))
				{
					useStaticBindingItems = (bool)this.NonDefaultPropertyValues[FilterUseStaticBindingsKey];
				}

				return useStaticBindingItems;
			}
		}

		/// <summary>
		/// Gets a collection of static bindings used for this filter.
		/// </summary>
		public ModelObservableCollection<GlobalFilterItem> BindingItems
		{
			get { return this.GetRequiredItemsCollection<GlobalFilterItem>(); }
		}

		#endregion //Properties

		#region Methods

		/// <summary>
		/// Clears the cache.
		/// </summary>
		/// <param name="settings">The refresh settings.</param>
		public override void ClearCache(IDashboardRefreshSettings settings)
		{
			// Cached selection values and binding items are cleared after the base cache.
			base.ClearCache(settings);

			this.SelectionValues.Clear();
			this.BindingItems.Clear();
		}

		#endregion //Methods class/interface declarations
	}
}
