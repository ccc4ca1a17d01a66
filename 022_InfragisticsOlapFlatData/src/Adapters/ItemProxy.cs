/*
 * Wraps one row of values, held in a dictionary keyed by property name, together with a type
 * descriptor, so that component-model consumers asking the item about itself get the descriptor's
 * metadata instead of the proxy's own class. Every ICustomTypeDescriptor member is implemented
 * explicitly and passes the call unchanged to the stored descriptor, while the internal indexer
 * returns the raw value for a name. The shown SQL and OleDb adapters build one descriptor from the
 * first row's fields and share it across all proxies, and each proxy gets its own dictionary of
 * that row's values.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Olap.FlatData.Adapters
{
    internal class ItemProxy : ICustomTypeDescriptor
    {
        private CustomTypeDescriptor typeDesc;
        private Dictionary<string, object> propertyValues;

        public ItemProxy(CustomTypeDescriptor typeDesc, Dictionary<string, object> propertyValues)
        {
            // Both arguments are checked only here, so the indexer and the forwarding members
            // below can use the fields without null checks.
            if (typeDesc == null)
                throw new ArgumentNullException("typeDesc");
            if (propertyValues == null)
                throw new ArgumentNullException("propertyValues");

            this.typeDesc = typeDesc;
            this.propertyValues = propertyValues;
        }

        internal object this[string property]
        {
            // A name missing from this row's dictionary throws KeyNotFoundException; a value
            // filled from a data reader's GetValue may be DBNull rather than null.
            get { return propertyValues[property]; }
        }

        internal ICustomTypeDescriptor TypeDescriptor
        {
            get { return this.typeDesc; }
        }

        AttributeCollection ICustomTypeDescriptor.GetAttributes()
        {
            return this.TypeDescriptor.GetAttributes();
        }

        string ICustomTypeDescriptor.GetClassName()
        {
            return this.TypeDescriptor.GetClassName();
        }

        string ICustomTypeDescriptor.GetComponentName()
        {
            return this.TypeDescriptor.GetComponentName();
        }

        TypeConverter ICustomTypeDescriptor.GetConverter()
        {
            return this.TypeDescriptor.GetConverter();
        }

        EventDescriptor ICustomTypeDescriptor.GetDefaultEvent()
        {
            return this.TypeDescriptor.GetDefaultEvent();
        }

        PropertyDescriptor ICustomTypeDescriptor.GetDefaultProperty()
        {
            return this.TypeDescriptor.GetDefaultProperty();
        }

        object ICustomTypeDescriptor.GetEditor(Type editorBaseType)
        {
            return this.TypeDescriptor.GetEditor(editorBaseType);
        }

        EventDescriptorCollection ICustomTypeDescriptor.GetEvents(Attribute[] attributes)
        {
            return this.TypeDescriptor.GetEvents(attributes);
        }

        EventDescriptorCollection ICustomTypeDescriptor.GetEvents()
        {
            return this.TypeDescriptor.GetEvents();
        }

        PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties(Attribute[] attributes)
        {
            return this.TypeDescriptor.GetProperties(attributes);
        }

        PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties()
        {
            return this.TypeDescriptor.GetProperties();
        }

        object ICustomTypeDescriptor.GetPropertyOwner(PropertyDescriptor pd)
        {
            return this.TypeDescriptor.GetPropertyOwner(pd);
        }
    }
}
