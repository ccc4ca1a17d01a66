/*
 * Holds the hierarchies of one dimension keyed by name. It keeps each hierarchy's Collection
 * back-reference in step with membership, which is how hierarchies find their dimension and data
 * source.
 */
using Infragistics.Olap.Core.FlatDataProvider;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Olap.FlatData
{
    public class HierarchyDescriptorsCollection : OlapElementDescriptorCollectionBase<HierarchyDescriptor>
    {
        internal HierarchyDescriptorsCollection(DimensionDescriptor dimension)
        {
            this.Dimension = dimension;
        }

        internal DimensionDescriptor Dimension { get; private set; }

        #region ICollection<HierarchyDescriptor> Members

        /// <summary>
        /// Builds a descriptor from the property and registers it under the descriptor's Name.
        /// </summary>
        public HierarchyDescriptor Add(PropertyDescriptor propertyDescriptor)
        {
            HierarchyDescriptor hierarchy = new HierarchyDescriptor(propertyDescriptor);
            this.Add(hierarchy);

            return hierarchy;
        }

        /// <summary>
        /// The back-reference is set after AddItem returns, so if AddItem throws, the hierarchy
        /// stays detached.
        /// </summary>
        internal void Add(HierarchyDescriptor hierarchyDescriptor)
        {
            this.AddItem(hierarchyDescriptor.Name, hierarchyDescriptor);
            hierarchyDescriptor.Collection = this;
        }

        /// <summary>
        /// Clears the removed hierarchy's back-reference, so its DataSource becomes null.
        /// </summary>
        public void Remove(string name)
        {
            var item = RemoveItem(name);
            item.Collection = null;
        }

        #endregion

        #region Utils

        protected internal override FlatDataSource DataSource
        {
            get
            {
                var dimension = this.Dimension;
                if (dimension == null)
                    return null;

                return dimension.DataSource;
            }
        }

        #endregion
    }
}
