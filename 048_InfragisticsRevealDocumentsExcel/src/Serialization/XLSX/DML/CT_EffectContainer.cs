/*
 * Models a DrawingML effect container, plus two effect types with no state. The static Read
 * overloads take a container's name and type attributes from the current XML element. Write puts
 * those attributes on a new element in the a prefix and leaves it open for children. Child effects
 * do not pass through these helpers: SetProperty forwards them into an EG_Effect group that is
 * created on first use. The factory Read builds a container that holds only the two attributes.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_EffectContainer : ISupportSetProperty
{
        internal const ST_EffectContainerType DefaultType = ST_EffectContainerType.sib;

        private List<object> itemsField;
        private ST_EffectContainerType? typeField;
        private string nameField;
        /// <summary>
        /// Stays null until the Group getter is first read.
        /// </summary>
        private EG_Effect _group;

        public CT_EffectContainer()
        {
        }

        public List<object> Items
        {
            get { return this.itemsField; }
            set { this.itemsField = value; }
        }

        public ST_EffectContainerType? Type
        {
            get { return this.typeField; }
            set { this.typeField = value; }
        }

        public string Name
        {
            get { return this.nameField; }
            set { this.nameField = value; }
        }

        /// <summary>
        /// Lazy getter: the first read allocates the group, so any read, even one that only tests a
        /// property, leaves a non-null group behind.
        /// </summary>
        public EG_Effect Group
        {
            get
            {
                if (this._group == null)
                    this._group = new EG_Effect();

                return this._group;
            }
        }

        /// <summary>
        /// Builds a new container from the current element's attributes only; Items stays null and
        /// no group exists yet.
        /// </summary>
        internal static CT_EffectContainer Read(XmlPartManagerBase partManager)
        {
            ST_EffectContainerType? type = null;
            string name = null;

            Read(partManager, out type, out name);

            return new CT_EffectContainer { Name = name, Type = type };
        }

        internal static void Read(XmlPartManagerBase partManager, out ST_EffectContainerType? type, out string name)
        {
            // Both outputs start null, so an attribute the element lacks comes back as null, not
            // as sib or an empty string.
            type = null;
            name = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager))
                {
                    case "type":
                        // sib is passed as the default value to the enum parse.
                        type = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EffectContainerType>(attribute.Value, ST_EffectContainerType.sib);
                        break;
                    case "name":
                        name = attribute.Value;
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, string name = null, ST_EffectContainerType? type = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            // name is written before type, each only when given, so a null argument leaves that
            // attribute out.
            if (name != null)
            {
                attributeName = "name";
                value = name;
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            if (type.HasValue)
            {
                attributeName = "type";
                value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_EffectContainerType>(type.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    // Asks the group first, so an id the effect group does not know is dropped silently; the Group
    // read alone creates the group even when nothing gets set.
    if (this.Group.HasProperty(propId))
        this.Group.SetProperty(propId, value);
}
#endregion

        public override string ToString()
        {
            System.Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}

    // http://www.schemacentral.com/sc/ooxml/e-a_alphaCeiling-1.html
    internal class CT_AlphaCeilingEffect
{
        /// <summary>
        /// Holds no fields; an instance is told apart only by its type.
        /// </summary>
        public CT_AlphaCeilingEffect()
        {
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}

    // http://www.schemacentral.com/sc/ooxml/e-a_alphaFloor-1.html
    internal class CT_AlphaFloorEffect
{
        /// <summary>
        /// Same shape as CT_AlphaCeilingEffect: it has no state, and ToString gives the class name.
        /// </summary>
        public CT_AlphaFloorEffect()
        {
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}
}
