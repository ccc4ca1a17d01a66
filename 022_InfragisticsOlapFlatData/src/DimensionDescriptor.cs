/*
 * Describes one dimension of the generated cube. It owns a lazily created list of hierarchy
 * descriptors, points back to the collection that holds it, and turns itself into
 * DimensionMetadata. DimensionDescriptorsCollection.Add sets that back-reference and Remove clears
 * it, and DataSource follows it to reach the owning FlatDataSource.
 */
namespace Infragistics.Olap.FlatData
{
using Infragistics.Olap.Core;


public class DimensionDescriptor : OlapElementDescriptorBase
{
    #region Members

    private HierarchyDescriptorsCollection hierarchyDescriptors;

    #endregion Members

    #region Construction

    internal DimensionDescriptor(string name, string caption = null)
        : base(name, caption)
    {
    }

    #endregion Construction

    #region Properties

    #region Internal

    internal DimensionDescriptorsCollection Collection { get; set; }

    #endregion Internal

    #region Public

    public HierarchyDescriptorsCollection HierarchyDescriptors
    {
        get
        {
            // The list is created on first access. CreateMetadata reads the field directly, so a
            // dimension whose list was never requested gets no list created.
            if (this.hierarchyDescriptors == null)
            {
                this.hierarchyDescriptors = new HierarchyDescriptorsCollection(this);
            }
            return this.hierarchyDescriptors;
        }
    }

    #endregion Public

    #endregion Properties

    #region Methods
    #region Internal

    internal FlatDataSource DataSource
    {
        get
        {
            // A descriptor that is not in a collection, such as one that was removed, has no data
            // source.
            if (this.Collection == null)
                return null;
            return this.Collection.DataSource;
        }
    }
    #region Metadata Creation

    internal DimensionMetadata CreateMetadata()
    {
        DimensionMetadata metadata = new DimensionMetadata();

        metadata.Name = this.Name;
        // Without its own caption, the dimension shows its name.
        metadata.Caption = this.HasCaption ? this.Caption : this.Name;

        // The hierarchy list is always set, and is empty when the dimension has no hierarchies.
        metadata.HierarchiesMetadata = new ArrayListCollection<HierarchyMetadata>();
        if (this.hierarchyDescriptors != null && this.hierarchyDescriptors.Count > 0)
        {
            foreach (HierarchyDescriptor hd in this.hierarchyDescriptors)
            {
                HierarchyMetadata hierarchyMetadata = hd.CreateMetadata();
                metadata.HierarchiesMetadata.Add(hierarchyMetadata);
            }
        }

        return metadata;
    }

    #endregion Metadata Creation

    #endregion Internal

    #endregion Methods
}
}
