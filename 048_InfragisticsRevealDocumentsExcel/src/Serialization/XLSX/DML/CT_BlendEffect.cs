/*
 * Models a DrawingML blend effect: a blend mode plus an optional effect container, with static
 * helpers that move the mode between the current XML element and the caller. Read returns the
 * blend attribute's value, or over when the element has no blend attribute. Write opens the
 * element in the a prefix and writes blend every time, even when it is over. Write does not close
 * the element, so the caller writes any children and then the end element. The container is not
 * read by these helpers and is set through SetProperty.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_BlendEffect : ISupportSetProperty
{
        private CT_EffectContainer contField;
        /// <summary>
        /// Not nullable, so an instance made with the parameterless constructor holds
        /// default(ST_BlendMode) until Blend is assigned.
        /// </summary>
        private ST_BlendMode blendField;

        public CT_BlendEffect()
        {
        }

        public CT_EffectContainer Cont
        {
            get { return this.contField; }
            set { this.contField = value; }
        }

        public ST_BlendMode Blend
        {
            get { return this.blendField; }
            set { this.blendField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out ST_BlendMode blend)
        {
            // Preset so a missing blend attribute still yields over; if the attribute repeats, the
            // loop keeps the last one.
            blend = ST_BlendMode.over;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;
                // Each name is compared in strict qualified form against the bare local name, and
                // attributes with other names are skipped.
                string name = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);

                if (name == "blend")
                    blend = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BlendMode>(attribute.Value, ST_BlendMode.over);
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_BlendMode blend)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            attributeName = "blend";
            // Unlike the other Write helpers, there is no HasValue test here because the parameter
            // is not nullable.
            value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_BlendMode>(blend);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);
        }

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    // Only the Container id is handled and any other id is ignored; a value that is not a
    // CT_EffectContainer sets Cont to null.
    switch (propId)
    {
case ElementPropertyIds.Container:
    this.Cont = value as CT_EffectContainer;
    break;
}
}
#endregion

        /// <summary>
        /// Returns the simple class name, for example CT_BlendEffect, and no attribute values.
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}
}
