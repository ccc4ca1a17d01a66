/*
 * Keeps the measures of one data source by name and links each added measure back to this
 * collection. A measure reaches its data source, and so its aggregator, through that link.
 */
using System.ComponentModel;

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// A collection of MeasureDescriptors
    /// </summary>
    public class MeasureDescriptorsCollection : OlapElementDescriptorCollectionBase<MeasureDescriptor>
    {
        private FlatDataSource dataSource;

        internal MeasureDescriptorsCollection(FlatDataSource dataSource)
        {
            this.dataSource = dataSource;
        }

        /// <summary>
        /// Gets the data source.
        /// </summary>
        /// <value>The data source.</value>
        protected internal override FlatDataSource DataSource
        {
            get
            {
                return this.dataSource;
            }
        }

        public MeasureDescriptor Add(PropertyDescriptor propertyDescriptor)
        {
            var measure = new MeasureDescriptor(propertyDescriptor);
            this.Add(measure);
            return measure;
        }

        /// <summary>
        /// Keyed by the measure's own name. A duplicate or a locked data source throws before the
        /// back-reference is set.
        /// </summary>
        internal void Add(MeasureDescriptor measureDescriptor)
        {
            this.AddItem(measureDescriptor.Name, measureDescriptor);
            measureDescriptor.Collection = this;
        }

        /// <summary>
        /// A missing name throws. The removed measure loses its back-reference, so its DataSource
        /// becomes null.
        /// </summary>
        public void Remove(string name)
        {
            this.RemoveItem(name).Collection = null;
        }
    }
}
