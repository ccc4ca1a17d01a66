/*
 * Wraps an array of property metadata so that component-model code can see each entry as a
 * read-only property. A name-based property lookup can tell apart names that differ only by case.
 * The constructor keeps the metadata array and class name. GetProperties turns each metadata entry
 * into a CustomPropertyDescriptor the first time it is called and caches the collection in
 * `props`. Later calls return that same collection. Most other descriptor queries return null or
 * throw NotSupportedException.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// CustomTypeDescriptor class as an ICustomTypeDescriptor wrapper around an object[] where each item represents the column values of an IDb DataRow.
    /// </summary>
    /// <remarks>This is necessary since we cannot have two Properties w/ the same name, differing only by case.</remarks>
    internal class CustomTypeDescriptor : ICustomTypeDescriptor
    {
        #region Members

        /// <summary>
        /// One entry per exposed property. Its order becomes the order of the generated property
        /// collection.
        /// </summary>
        private PropertyMetadata[] metadata;
        private string className;
        /// <summary>
        /// Built lazily by GetProperties. After it is built, changes to the entries of `metadata`
        /// are no longer reflected.
        /// </summary>
        private PropertyDescriptorCollection props;

        #endregion //Members

        #region Constructor

        /// <summary>
        /// Constructs an instance representing the provided property metadata.
        /// </summary>
        /// <param name="metadata">The metadata of the properties</param>
        /// <param name="className">The class name to report</param>
        public CustomTypeDescriptor(PropertyMetadata[] metadata, string className)
        {
            // A null array is rejected here, so GetProperties can read `metadata.Length` without a
            // check. A null className is allowed and is returned as is.
            if (metadata == null)
                throw new ArgumentNullException();

            this.metadata = metadata;
            this.className = className;
        }
        #endregion //Constructor

        #region ICustomTypeDescriptor Members

        AttributeCollection ICustomTypeDescriptor.GetAttributes()
        {
            return null;
        }

        string ICustomTypeDescriptor.GetClassName()
        {
            return this.className;
        }

        string ICustomTypeDescriptor.GetComponentName()
        {
            // The component name is the same string as the class name, so it is null when
            // className was null.
            return ((ICustomTypeDescriptor)this).GetClassName();
        }

        TypeConverter ICustomTypeDescriptor.GetConverter()
        {
            throw new NotSupportedException();
        }

        EventDescriptor ICustomTypeDescriptor.GetDefaultEvent()
        {
            return null;
        }

        PropertyDescriptor ICustomTypeDescriptor.GetDefaultProperty()
        {
            return null;
        }

        object ICustomTypeDescriptor.GetEditor(Type editorBaseType)
        {
            throw new NotSupportedException();
        }

        EventDescriptorCollection ICustomTypeDescriptor.GetEvents(Attribute[] attributes)
        {
            return null;
        }

        EventDescriptorCollection ICustomTypeDescriptor.GetEvents()
        {
            return ((ICustomTypeDescriptor)this).GetEvents(null);
        }

        /// <summary>
        /// The attributes filter is ignored: every call returns the same cached collection whatever
        /// attributes are passed. An empty metadata array gives an empty collection.
        /// </summary>
        PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties(Attribute[] attributes)
        {
            if (this.props == null)
            {
                var propertyList = new List<PropertyDescriptor>(this.metadata.Length);
                foreach (var item in this.metadata)
                {
                    // Each descriptor is built from the entry's name, type and attributes. Values
                    // are read through ItemProxy by CustomPropertyDescriptor, not through this
                    // class.
                    var property = new CustomPropertyDescriptor(item.Name, item.Type, item.Attributes);
                    propertyList.Add(property);
                }
                this.props = new PropertyDescriptorCollection(propertyList.ToArray());
            }
            return this.props;
        }

        PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties()
        {
            return ((ICustomTypeDescriptor)this).GetProperties(null);
        }

        object ICustomTypeDescriptor.GetPropertyOwner(PropertyDescriptor pd)
        {
            throw new NotSupportedException();
        }

        #endregion
    }
}
