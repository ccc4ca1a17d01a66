/*
 * Builds the dimension and measure descriptors of a FlatDataSource from the properties of its
 * items. It picks the property list from the typed list, then the first item's proxy descriptor,
 * then the item type. It then rebuilds the dimension collection for the chosen grouping, clears
 * the measures, and raises an event for each property that can hide it or swap its descriptor.
 * Each remaining hierarchy goes into the dimension that the collection's indexer selects and gets
 * its levels, and each measure joins the measure list. Dimensions must exist before the loop,
 * because the lookup only finds what GenerateDimensionDescriptors created.
 */
namespace Infragistics.Olap.FlatData
{
using System;
using Infragistics.Olap.Core;
using System.ComponentModel;
using Infragistics.Olap.FlatData.Adapters;



internal class CubeGenerator
{
    #region Constructor

    /// <summary>
    /// The data source is required, since every step reads its item type, items and descriptor
    /// collections.
    /// </summary>
    internal CubeGenerator(FlatDataSource dataSource)
    {
        if (dataSource == null)
            throw new ArgumentNullException("dataSource");
        this.dataSource = dataSource;
    }

    #endregion Constructor

    #region Members

    /// <summary>
    /// Name of the dimension that gathers properties without a category under ByCategory grouping;
    /// the collection indexer looks it up by the same constant.
    /// </summary>
    internal const string DefaultDimensionsName = "Default";
    private FlatDataSource dataSource;

    #endregion Members

    #region Methods

    #region Public

    public void GenerateCube(CubeGenerationParameters parameters)
    {
        // The initial settings must be FlatDataSourceInitialSettings with FlatDataSourceOptions as
        // Options, because the as casts give null for any other type and the first member access
        // in CreateCube would then throw.
        this.CreateCube(this.dataSource.GetInitialSettings() as FlatDataSourceInitialSettings, parameters);
    }

    #endregion Public

    #region Private

    private void CreateCube(FlatDataSourceInitialSettings settings, CubeGenerationParameters parameters)
    {
        var opts = settings.Options as FlatDataSourceOptions;

        Type itemType = this.dataSource.ItemType;

        opts.ItemsSource = this.dataSource.ItemSource;
        // The cube name falls back to the item type name; for example, items of type Sale with no
        // cube setting give a cube named "Sale".
        opts.Cube = !string.IsNullOrEmpty(settings.Cube) ? settings.Cube : itemType.Name;

        PropertyDescriptorCollection propsCollection = null;

        // A typed list, when one is given, takes precedence and its properties define the cube.
        if (parameters != null && parameters.TypedList != null)
        {
            propsCollection = parameters.TypedList.GetItemProperties(null);
        }

        if (propsCollection == null)
        {
            // Next the first item is tried; only an ItemProxy supplies descriptors here, and any
            // other item falls through to reflection on the item type.
            ItemProxy itemProxy = FlatDataSource.GetFirstItem(this.dataSource.ItemSource) as ItemProxy;
            if (itemProxy != null)
            {
                propsCollection = itemProxy.TypeDescriptor.GetProperties();
            }
        }

        if (propsCollection == null)
            propsCollection = TypeDescriptor.GetProperties(itemType);

        // Dimensions are built from the full property list, before the event below can hide a
        // property or turn it into a measure.
        DimensionDescriptorsCollection dimensions = this.GenerateDimensionDescriptors(propsCollection, parameters.HierarchyDimensionGrouping, parameters.DefaultDimensionName);

        // Measures are cleared so that a second generation starts from an empty measure list, as
        // the dimensions do.
        this.dataSource.MeasureDescriptors.Clear();

        foreach (PropertyDescriptor prop in propsCollection)
        {
            string name = prop.Name;
            string category = prop.Category;

            InitializeOlapAxisElementDescriptorEventArgs e =
                new InitializeOlapAxisElementDescriptorEventArgs(prop);

            // Handlers may set Visible to false or replace OlapElementDescriptor; a hidden
            // property or a null descriptor is skipped entirely.
            this.dataSource.OnInitializeOlapAxisElementDescriptor(e);

            if (!e.Visible || e.OlapElementDescriptor == null)
                continue;

            HierarchyDescriptor hd = e.OlapElementDescriptor as HierarchyDescriptor;
            // A hierarchy is tested first, and a descriptor that is neither a hierarchy nor a
            // measure is ignored.
            MeasureDescriptor md = hd == null ? e.OlapElementDescriptor as MeasureDescriptor : null;

            if (hd != null)
            {
                // The indexer applies the same naming rules used when the dimensions were created;
                // if it returns null, the hierarchy is dropped and no initialize event is raised
                // for it.
                DimensionDescriptor dimension = dimensions[prop, parameters.HierarchyDimensionGrouping, parameters.DefaultDimensionName];
                if (dimension != null)
                {
                    dimension.HierarchyDescriptors.Add(hd);
                    // Levels are created after the hierarchy joins its dimension, and the
                    // initialize event comes last, so the event sees the hierarchy with its levels
                    // already built.
                    hd.CreateLevels(parameters.LevelCreationParameters);

                    InitializeHierarchyDescriptorEventArgs ce = new InitializeHierarchyDescriptorEventArgs(hd);
                    this.dataSource.OnInitializeHierarchyDescriptor(ce);
                }
            }
            else if (md != null)
            {
                this.dataSource.MeasureDescriptors.Add(md);

                InitializeMeasureDescriptorEventArgs me =
                    new InitializeMeasureDescriptorEventArgs(md);
                this.dataSource.OnInitializeMeasureDescriptor(me);
            }
        }
    }

    /// <summary>
    /// Clears the data source's own dimension collection and refills it; the collection returned is
    /// that same object.
    /// </summary>
    private DimensionDescriptorsCollection GenerateDimensionDescriptors(PropertyDescriptorCollection props, HierarchyDimensionGrouping grouping, string defaultDimensionName)
    {
        DimensionDescriptorsCollection dimensions = this.dataSource.DimensionDescriptors;
        dimensions.Clear();

        Type itemType = this.dataSource.ItemType;
        string itemClassName = itemType.Name;

        // An adapter supplies its default name when none was given, the same fallback the
        // collection indexer applies.
        if (string.IsNullOrEmpty(defaultDimensionName) && dataSource.Adapter != null)
        {
            defaultDimensionName = FlatDataSourceAdapterBase.DefaultDimensionName;
        }

        // A grouping value with no case here leaves the collection empty, so the indexer returns
        // null and no hierarchy is placed.
        switch (grouping)
        {
            case HierarchyDimensionGrouping.AllInOne:
                // Example: with no default name and no adapter, items of type Sale give one
                // dimension named and captioned "Sale".
                string dimensionName = !string.IsNullOrEmpty(defaultDimensionName) ? defaultDimensionName : itemClassName;
                dimensions.Add(dimensionName, dimensionName);

                break;
            case HierarchyDimensionGrouping.Separate:
                this.GenerateDimensionDescriptors_Separate(props, dimensions);
                break;
            case HierarchyDimensionGrouping.ByCategory:
                this.GenerateDimensionDescriptors_Category(props, dimensions);
                break;
        }

        return dimensions;
    }

    /// <summary>
    /// Makes one dimension for each distinct CategoryAttribute value, plus one "Default" dimension
    /// if any property has no category. Example: properties A and B in "Sales" and C with none give
    /// the dimensions "Sales" and "Default".
    /// </summary>
    private void GenerateDimensionDescriptors_Category(PropertyDescriptorCollection props, DimensionDescriptorsCollection dimensions, string itemClassName = null)
    {
        bool hasNullCategory = false;
        foreach (PropertyDescriptor prop in props)
        {
            string category = string.Empty;
            CategoryAttribute ca = prop.Attributes[typeof(CategoryAttribute)] as CategoryAttribute;
            category = ca != null ? ca.Category : string.Empty;

            // An empty category only sets a flag, so the default dimension is added once after the
            // loop however many such properties exist.
            if (category.Length == 0)
            {
                hasNullCategory = true;
            }
            else if (!dimensions.Contains(category))
            {
                DimensionDescriptor dim = new DimensionDescriptor(category);
                dimensions.Add(dim);
            }
        }
        
        if (hasNullCategory)
        {
            this.dataSource.GetInitialSettings();
            dimensions.Add(CubeGenerator.DefaultDimensionsName, DefaultDimensionsName);
        }
    }

    /// <summary>
    /// Makes one dimension per property, named after it and without a caption, including properties
    /// that later become measures or are hidden.
    /// </summary>
    private void GenerateDimensionDescriptors_Separate(PropertyDescriptorCollection props, DimensionDescriptorsCollection dimensions)
    {
        foreach (PropertyDescriptor prop in props)
        {
            dimensions.Add(prop.Name, null);
        }
    }

    #endregion Private

    #endregion Methods
}
}
