using System;
using System.Collections.Generic;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Query for newly exposed survey types from this entity.
    /// </summary>
    internal class CT_GeoChildEntitiesQuery:ISupportSetProperty
    {

        /// <summary>
        /// Parent entity to retrieve children of.
        /// </summary>
        private string entityIdField;

        /// <summary>
        /// The child types list is created here because SetProperty appends to it directly.
        /// </summary>
        public CT_GeoChildEntitiesQuery()
        {
            this.GeoChildTypes = new List<ST_EntityType>();
        }

        /// <summary>
        /// Gets the GeoChildTypes property.
        /// <para>Element qualified name cx:geoChildTypes</para>
        /// </summary>
        public List<ST_EntityType> GeoChildTypes { get; private set; }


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

        #region Infragistics Code

        #region Read

        /// <summary>
        /// Only the entityId attribute is read here; the child types arrive later as child elements
        /// through SetProperty.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out string entityId)
        {
            entityId = null;

            // first read all the attributes
            foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = attribute.AttributeName;
                string attributeName = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case "entityId":
                        entityId = attribute.Value;
                        break;

                }
            }
        }

        #endregion Read

        #region Write

        /// <summary>
        /// Only the entityId attribute is written; the geoChildTypes children must be written by
        /// the caller after this start tag.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
            string elementName,
            string entityId)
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

        }

        #endregion // Write

        #region ISupportSetProperty Members
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if (propId == ElementPropertyIds.geoChildType)
            {
                // A direct cast is used, so a value that is not an ST_EntityType throws, unlike
                // the "as" casts used elsewhere; duplicates are kept.
                this.GeoChildTypes.Add((ST_EntityType)value);
            }
        }
        #endregion ISupportSetProperty Members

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
