using System;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Metadata describing a single entity.
    /// </summary>
    internal class CT_GeoHierarchyEntity
    {
        /// <summary>
        /// Human-readable name of the entity.
        /// </summary>
        private string entityNameField;

        /// <summary>
        /// Identifier for this entity. Note that this is not necessarily a unique identifier within the entire GeoChartEx
        ///            chart: the same object can be e.g. listed in multiple countries ( for not-so-sensible values of "countries
        ///            "), or be used in a chart several times. When entity IDs are identical, use the entity IDs from the matching
        ///            GeoDataPointEntityResult to determine which one is correct. Not providing an entity ID is not allowed: due to the
        ///            abovementioned idiosyncracies, entity names alone aren't enough.
        /// </summary>
        private string entityIdField;

        /// <summary>
        /// Type of the entity. Note that entity types are not necessarily on the same logical level: although "Post Code"
        ///            is typically a "smaller" object that "City" in most datasets, it could be used as the broadest geo object
        ///            that is still usable for mapping - in which case Post Code would be a level0 object, and e.g. Street would
        ///            actually be "smaller". You should consult with the ParentId fields, rather than using this value to
        ///            reconstruct the hierarchy of entities. A breadth-first traversal of the graph implied by these hierarchy
        ///            fields is the preferred way of getting entities in a sensible order.
        /// </summary>
        private ST_EntityType entityTypeField;

        /// <summary>
        /// Gets or sets the EntityName property.
        /// <para>Element qualified name cx:entityName</para>
        /// </summary>
        public string EntityName
        {
            get
            {
                return this.entityNameField;
            }
            set
            {
                this.entityNameField = value;
            }
        }

        /// <summary>
        /// Gets or sets the EntityId property.
        /// <para>Element qualified name cx:entityId</para>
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

        /// <summary>
        /// Gets or sets the EntityType property.
        /// <para>Element qualified name cx:entityType</para>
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

        #region Infragistics Code

        #region Read

        /// <summary>
        /// Builds the entity from attributes; missing name and id come back null and a missing type
        /// comes back as Address.
        /// </summary>
        internal static CT_GeoHierarchyEntity Read(XmlPartManagerBase partManager)
        {
            string entityName;
            string entityId;
            ST_EntityType entityType;

            Read(partManager, out entityName, out entityId, out entityType);

            return new CT_GeoHierarchyEntity
            {
                EntityId = entityId,
                EntityType = entityType,
                EntityName = entityName,
            };
        }

        internal static void Read(XmlPartManagerBase partManager,
            out string entityName,
            out string entityId,
            out ST_EntityType entityType)
        {
            entityName = null;
            entityId = null;
            // Address stands in when entityType is absent, so an entity without a type is
            // indistinguishable from one explicitly typed Address.
            entityType = ST_EntityType.Address;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case "entityName":
                        entityName = attribute.Value;
                        break;

                    case "entityId":
                        entityId = attribute.Value;
                        break;

                    case "entityType":
                        // An unrecognised entityType value also falls back to Address.
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attribute.Value, ST_EntityType.Address);
                        break;
                }
            }
        }

        #endregion Read

        #region Write

        /// <summary>
        /// entityType is always written because it has no null state; after a read of an element
        /// without it, the output gains entityType with the Address value.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            string entityId,
            string entityName,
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

            if (entityName != null)
            {
                elementOrAttributeName = "entityName";
                attribute = entityName;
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
