/*
 * Holds the name, CLR type and optional attributes of one property built from a reader field; the
 * adapters pass an array of these to a type descriptor. Both constructors go through Initialize,
 * and the values cannot change after construction.
 */
using System;
using System.ComponentModel;

namespace Infragistics.Olap.FlatData.Adapters
{
    internal class PropertyMetadata
    {
        public PropertyMetadata(string name, Type type, Attribute[] attributes = null)
        {
            this.Initialize(name, type, attributes);
        }

        public PropertyMetadata(string name, Type type, string category)
        {
            Attribute[] attributes;
            // A null or empty category gives null attributes instead of an empty array, so "" adds
            // no CategoryAttribute.
            if (!string.IsNullOrEmpty(category))
            {
                // Set a category if specified.
                attributes = new CategoryAttribute[] { new CategoryAttribute(category) };
            }
            else
            {
                attributes = null;
            }

            this.Initialize(name, type, attributes);
        }

        private void Initialize(string name, Type type, Attribute[] attributes = null)
        {
            this.Name = name;
            this.Type = type;
            this.Attributes = attributes;
        }

        #region Properties
        public string Name
        {
            get;
            private set;
        }

        public Type Type
        {
            get;
            private set;
        }

        public Attribute[] Attributes
        {
            get;
            private set;
        }
        #endregion // Properties

        public override string ToString()
        {
            return string.Format("{0} ({1})", this.Name, this.Type);
        }
    }
}
