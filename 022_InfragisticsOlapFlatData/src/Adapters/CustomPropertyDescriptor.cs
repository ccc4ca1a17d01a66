using System;
using System.ComponentModel;
using System.Linq;

namespace Infragistics.Olap.FlatData.Adapters
{
    /// <summary>
    /// CustomPropertyDescriptor class so that we can support case sensitive properties.
    /// </summary>
    internal class CustomPropertyDescriptor : PropertyDescriptor
    {
        public CustomPropertyDescriptor(string propertyName, Type type, Attribute[] attributes)
            : base(propertyName, attributes)
        {
            this.PropertyName = propertyName;
            this.Type = type;
        }

        private string PropertyName
        {
            get;
            set;
        }

        private Type Type
        {
            get;
            set;
        }

        /// <summary>
        /// Gets whether the property value can be reset
        /// </summary>
        /// <param name="component">Object to reset the value on</param>
        /// <returns>False since we do not support this</returns>
        public override bool CanResetValue(object component)
        {
            return false;
        }

        /// <summary>
        /// Gets the type for the component
        /// </summary>
        public override Type ComponentType
        {
            get { return typeof(ItemProxy); }
        }

        /// <summary>
        /// Retrieves the value from the respective column of the Data Row
        /// </summary>
        /// <param name="component">Data Row</param>
        /// <returns>Data Column value</returns>
        public override object GetValue(object component)
        {
            var proxy = component as ItemProxy;
            if (proxy == null)
                return null;
            // Delegates to the proxy's own descriptor of the same name. A component that is not an
            // ItemProxy reads as null.
            return ((ICustomTypeDescriptor)proxy).GetProperties()[this.PropertyName].GetValue(proxy);
        }

        /// <summary>
        /// Gets whether the value is readonly
        /// </summary>
        /// <returns>True since we do not support writing back to the datasource</returns>
        public override bool IsReadOnly
        {
            get { return true; }
        }

        /// <summary>
        /// Gets the type of the column
        /// </summary>
        public override Type PropertyType
        {
            get { return this.Type; }
        }

        /// <summary>
        /// Resets the value to the default for that type
        /// </summary>
        /// <param name="component">Data Row</param>
        public override void ResetValue(object component)
        {
            // Always throws NotSupportedException, because SetValue does.
            SetValue(component, null);
        }

        /// <summary>
        /// Sets the value in the Row
        /// </summary>
        /// <param name="component">Data Row</param>
        /// <param name="value">value to set</param>
        public override void SetValue(object component, object value)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Gets whether the value should be seriailized
        /// </summary>
        /// <param name="component">Data Row</param>
        /// <returns>False value since we do not support this</returns>
        public override bool ShouldSerializeValue(object component)
        {
            return false;
        }
    }
}
