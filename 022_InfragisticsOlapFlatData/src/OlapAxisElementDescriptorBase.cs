/*
 * Base for hierarchy and measure descriptors that wrap a PropertyDescriptor. The descriptor's name
 * becomes the element name, and its PropertyType is exposed as DataType.
 */
using System;
using System.ComponentModel;
using Infragistics.Olap.Core;
using Infragistics.Olap.FlatData.Internal;

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// Represents an OlapAxisElementDescriptorBase
    /// </summary>
    public class OlapAxisElementDescriptorBase : OlapElementDescriptorBase
    {
        /// <summary>
        /// The property type decides the kind: a type that FlatDataSource.IsNumericType accepts
        /// becomes a MeasureDescriptor, and any other type becomes a HierarchyDescriptor.
        /// </summary>
        internal static OlapAxisElementDescriptorBase Create(PropertyDescriptor propertyDescriptor)
        {
            var isNumeric = FlatDataSource.IsNumericType(propertyDescriptor.PropertyType);
            if (!isNumeric)
                return new HierarchyDescriptor(propertyDescriptor);
            else
                return new MeasureDescriptor(propertyDescriptor);
        }

        PropertyDescriptor propertyDescriptor;

        /// <summary>
        /// Creates a new OlapAxisElementDescriptorBase
        /// </summary>
        public OlapAxisElementDescriptorBase(PropertyDescriptor propertyDescriptor) : base(propertyDescriptor.Name)
        {
            // The property descriptor is dereferenced for the name before this point, so a null
            // argument fails in the base constructor call.
            this.propertyDescriptor = propertyDescriptor;
        }

        /// <summary>
        /// Gets the data type of the descriptor's values
        /// </summary>
        public Type DataType
        {
            get
            {
                return this.propertyDescriptor.PropertyType;
            }
        }

        /// <summary>
        /// Returns the underlying property descriptor
        /// </summary>
        public PropertyDescriptor PropertyDescriptor
        {
            get
            {
                return this.propertyDescriptor;
            }
        }
    }
}
