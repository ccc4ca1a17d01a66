using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Specifies data about the entity to query for.
	/// </summary>
	internal class CT_GeoDataEntityQuery
	{
        #region Partial Classes

		#endregion //Partial Classes
		/// <summary>
		/// Gets or sets the entityType
		/// </summary>
        public ST_EntityType EntityType { get; set; }

		/// <summary>
		/// Gets or sets the entityId
		/// </summary>
        public string EntityId { get; set; }

        #region Util methods

		/// <summary>
		/// Reads the element of type CT_GeoDataEntityQuery from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="entityType">Receives the entityType</param>
		/// <param name="entityId">Receives the entityId</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out ST_EntityType entityType
								,out string entityId)
		{
            // Address is the fallback when the entityType attribute is absent, and also the
            // fallback passed to the enum parser for a value it cannot map.
            entityType = ST_EntityType.Address;
            entityId = null;
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "entityType":
                        // Unknown text falls back to Address instead of throwing, unlike the
                        // numeric parsers in the sibling classes.
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attrVal.Value, ST_EntityType.Address);
                        break;
                    case "entityId":
                        entityId = attrVal.Value;
                        break;
                }
            }
		}

		/// <summary>
		/// Writes the element of type CT_GeoDataEntityQuery to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
        /// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="entityId">The entityId to use when writing the element</param>
		/// <param name="entityType">The entityType to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string entityId, ST_EntityType entityType)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			// entityId is written only when not null, but entityType is always written because it
			// is a value type with no absent state.
			if (entityId != null)
			{
				qualifiedAttr = "entityId";
				unqualifiedAttr = entityId;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
            qualifiedAttr = "entityType";
            unqualifiedAttr = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_EntityType>(entityType);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
		}

		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (type != null)
				return type.Name;
			return base.ToString();
		}
        #endregion //Util methods
	}

}
