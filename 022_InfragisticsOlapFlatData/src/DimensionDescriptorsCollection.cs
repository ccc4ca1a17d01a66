/*
 * Holds the dimensions of a flat data source's cube, keyed by name, and links each added
 * descriptor back to itself so that the descriptor can reach the data source. CubeGenerator fills
 * it according to the grouping mode, then asks the three-argument indexer which dimension a
 * property's hierarchy belongs to. That indexer has to reproduce the names chosen at creation for
 * each grouping, or hierarchies find no dimension.
 */
namespace Infragistics.Olap.FlatData
{
using System.ComponentModel;
using System;
using Infragistics.Olap.FlatData.Adapters;

public class DimensionDescriptorsCollection : OlapElementDescriptorCollectionBase<DimensionDescriptor>
{
    #region Members

    private FlatDataSource dataSource;

    #endregion Members

    #region Constructor

    internal DimensionDescriptorsCollection(FlatDataSource dataSource)
    {
        this.dataSource = dataSource;
    }

    #endregion Constructor

    #region Properties

    #region Protected

    protected internal override FlatDataSource DataSource
    {
        get { return this.dataSource; }
    }

    #endregion  Protected

    #region Internal

    /// <summary>
    /// Finds the dimension for a property under the given grouping. It uses the default name (or
    /// the adapter's default) for AllInOne, the property name for Separate, and the category or
    /// DefaultDimensionsName for ByCategory.
    /// </summary>
    internal DimensionDescriptor this[PropertyDescriptor propDesc, HierarchyDimensionGrouping grouping, string defaultDimensionName]
    {
        get
        {
            // An empty collection yields null at once, before any name is worked out.
            if (this.Count == 0)
                return null;



            // Same fallback as CubeGenerator.GenerateDimensionDescriptors, so both sides agree on
            // the default name when an adapter is present.
            if (string.IsNullOrEmpty(defaultDimensionName) && this.dataSource.Adapter != null)
            {
                defaultDimensionName = FlatDataSourceAdapterBase.DefaultDimensionName;
            }

            DimensionDescriptor result = null;
            switch (grouping)
            {
                case HierarchyDimensionGrouping.AllInOne:
                    // Example: with no default name and no adapter, the generator created a
                    // dimension named after the item type. If ComponentType.Name equals that name,
                    // the first lookup hits; otherwise the item type name is tried next. If both
                    // miss, null is returned.
                    string dimensionName = !string.IsNullOrEmpty(defaultDimensionName) ? defaultDimensionName : propDesc.ComponentType.Name;
                    Type itemType = this.dataSource.ItemType;
                    string itemTypeName = itemType != null ? itemType.Name : null;

                    DimensionDescriptor dimDescr = null;
                    if (this.TryGetItem(dimensionName, out dimDescr))
                    {
                        result = dimDescr;
                    }
                    else if (!string.IsNullOrEmpty(itemTypeName) && this.TryGetItem(itemTypeName, out dimDescr))
                    {
                        result = dimDescr;
                    }
                    else
                    {
                        return null;
                    }
                    break;

                case HierarchyDimensionGrouping.Separate:
                    result = this[propDesc.Name];
                    break;

                case HierarchyDimensionGrouping.ByCategory:
                    string category = propDesc.Category;
                    // A property with no category maps to the shared "Default" dimension, which
                    // the generator adds when any property lacks a category.
                    result = string.IsNullOrEmpty(category) ? this[CubeGenerator.DefaultDimensionsName] : this[category];
                    break;
            }
            return result;
        }
    }
    #endregion

    #endregion Properties

    #region Methods

    #region Public

    /// <summary>
    /// Creates and registers a descriptor in one step, then returns it so the caller can add
    /// hierarchies to it.
    /// </summary>
    public DimensionDescriptor Add(string name, string caption = null)
    {
        DimensionDescriptor dimensionDescriptor = new DimensionDescriptor(name, caption);
        this.Add(dimensionDescriptor);
        return dimensionDescriptor;
    }

    #endregion Public

    #region Internal

    internal void Add(DimensionDescriptor dimensionDescriptor)
    {
        // Keyed by the descriptor's name; the back-reference set next is what
        // DimensionDescriptor.DataSource follows.
        this.AddItem(dimensionDescriptor.Name, dimensionDescriptor);
        dimensionDescriptor.Collection = this;
    }

    #endregion Internal

    #region Public

    public void Remove(string name)
    {
        // Clears the removed descriptor's back-reference, so its DataSource returns null
        // afterwards.
        DimensionDescriptor hierarchyDescriptor = this.RemoveItem(name);
        hierarchyDescriptor.Collection = null;
    }

    #endregion Public


    #endregion Methods
}
}
