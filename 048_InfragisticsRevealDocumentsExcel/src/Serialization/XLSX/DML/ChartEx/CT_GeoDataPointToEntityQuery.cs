using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Query to find the closest data point that matches the given coordinates.
    /// </summary>
    internal class CT_GeoDataPointToEntityQuery
    {
        /// <summary>
        /// Type of datapoint being queried
        /// </summary>
        private ST_EntityType entityTypeField;

        /// <summary>
        /// Parent entity to use as scope when looking up a match.
        /// </summary>
        private string entityIdField;

        /// <summary>
        /// Gets or sets the EntityType property.
        /// <para>Attribute qualified name entityType</para>
        /// </summary>
        public ST_EntityType EntityType
        {
            get
            {
                return this.entityTypeField;
            }
            set
            {
                this.entityTypeField = value;
            }
        }

        /// <summary>
        /// Gets or sets the EntityId property.
        /// <para>Attribute qualified name entityId</para>
        /// </summary>
        public string EntityId
        {
            get
            {
                return this.entityIdField;
            }
            set
            {
                this.entityIdField = value;
            }
        }

        #region Infragistics Code

        #region Read

        /// <summary>
        /// The local initialisers are overwritten by Read, which assigns both out values itself.
        /// </summary>
        internal static CT_GeoDataPointToEntityQuery Read(XmlPartManagerBase partManager)
        {
            ST_EntityType entityType = ST_EntityType.Address;
            string entityId = null;

            Read(partManager, out entityType, out entityId);

            return new CT_GeoDataPointToEntityQuery
            {
                EntityId = entityId,
                EntityType = entityType,
            };
        }

        internal static void Read(XmlPartManagerBase partManager,
            out ST_EntityType entityType, out string entityId)
        {
            // Address and null are what an element without these attributes yields, so they are
            // written back as an explicit entityType of Address.
            entityType = ST_EntityType.Address;
            entityId = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case "entityType":
                        // An unrecognised entityType string also becomes Address rather than
                        // failing the read.
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attribute.Value, ST_EntityType.Address);
                        break;

                    case "entityId":
                        entityId = attribute.Value;
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        /// <summary>
        /// entityType is always written; entityId only when not null.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            string entityId,
            ST_EntityType entityType)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            string attribute = null;
            string elementOrAttributeName = null;

            // write the attributes
            if (entityId != null)
            {
                elementOrAttributeName = "entityId";
                attribute = entityId;
                partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);
            }

            elementOrAttributeName = "entityType";
            attribute = XmlNamespaceDefinitionBase.GetEnumAttributeString(entityType);
            partManager.XmlWriteManager.WriteAttribute(elementOrAttributeName, attribute);

        }

        #endregion // Write

        #region ToString
        /// <summary>
        /// Returns a string that represents the current object.
        /// </summary>
        /// <returns>
        /// A string that represents the current object.
        /// </returns>
        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion // ToString

        #endregion Infragistics Code
    }
}
