/*
 * Represents a light rig by a rig type, a direction and an optional rotation child. Rig and
 * direction come from attributes: the out-parameter Read fills them from the current element,
 * starting from legacyFlat1 and tl, and Write always emits both. The rotation arrives separately
 * through SetProperty. Building a full instance therefore takes both paths, with the caller
 * copying Read's outputs onto Rig and Dir.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_LightRig : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// Stays null until SetProperty supplies a CT_SphereCoords; Read and Write never touch it.
        /// </summary>
        private CT_SphereCoords rotField;
        /// <summary>
        /// Rig and Dir are not nullable, so a new instance holds each enum's zero value until
        /// assigned, and an absent attribute cannot be represented.
        /// </summary>
        private ST_LightRigType rigField;
        private ST_LightRigDirection dirField;

        public CT_LightRig()
        {
        }
        public CT_SphereCoords Rot
        {
            get { return this.rotField; }
            set { this.rotField = value; }
        }
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType Rig
        {
            get { return this.rigField; }
            set { this.rigField = value; }
        }
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection Dir
        {
            get { return this.dirField; }
            set { this.dirField = value; }
        }
        /// <summary>
        /// Both outputs start at legacyFlat1 and tl, so an element with neither attribute still
        /// yields those values. Names are compared using what GetStrictQualifiedName returns;
        /// unknown attributes are skipped, and a repeated one overwrites the first. Each
        /// ParseAttributeEnumValue call receives, as its second argument, the same member the
        /// output started with.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType rig, out Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection dir)
        {
            rig = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType.legacyFlat1;
            dir = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection.tl;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "rig":
                        rig = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType>(currentAttribute.Value, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType.legacyFlat1);
                        break;
                    case "dir":
                        dir = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection>(currentAttribute.Value, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection.tl);
                        break;
                }
            }
        }
        /// <summary>
        /// Emits dir before rig, whatever the parameter order, and converts each with
        /// GetEnumAttributeString. Both are written unconditionally. The element is opened but not
        /// ended, so anything after the attributes, and closing the element, is left to the caller.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection dir, Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType rig)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // dir
            attributeName = "dir";
            value = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigDirection>(dir);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);

            // rig
            attributeName = "rig";
            value = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ST_LightRigType>(rig);
            partManager.XmlWriteManager.WriteAttribute(attributeName, value);
        }

        /// <summary>
        /// Only the Rot id is handled. It is assigned through an as cast, so a value of another
        /// type stores null. Every other id is ignored, including ids that other classes here
        /// accept, such as ExtLst.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Rot):
                    this.Rot = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_SphereCoords;
                    return;
            }
        }
        /// <summary>
        /// Returns the type name, not the rig or direction.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (type != null)
            {
                return type.Name;
            }
            return base.ToString();
        }
    }
}
