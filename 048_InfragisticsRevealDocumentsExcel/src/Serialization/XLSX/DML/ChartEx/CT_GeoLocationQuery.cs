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
	/// Provides the geo location query sent to query for the geo location.
	/// </summary>
	internal class CT_GeoLocationQuery
	{
        #region Partial Classes

		#endregion //Partial Classes
		/// <summary>
		/// Gets or sets the countryRegion
		/// </summary>
        public string CountryRegion { get; set; }

		/// <summary>
		/// Gets or sets the adminDistrict1
		/// </summary>
        public string AdminDistrict1 { get; set; }

		/// <summary>
		/// Gets or sets the adminDistrict2
		/// </summary>
        public string AdminDistrict2 { get; set; }

		/// <summary>
		/// Gets or sets the postalCode
		/// </summary>
        public string PostalCode { get; set; }

		/// <summary>
		/// Gets or sets the entityType
		/// </summary>
        public ST_EntityType EntityType { get; set; }

        #region Util methods

		/// <summary>
		/// Reads the element of type CT_GeoLocationQuery from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="countryRegion">Receives the countryRegion</param>
		/// <param name="adminDistrict1">Receives the adminDistrict1</param>
		/// <param name="adminDistrict2">Receives the adminDistrict2</param>
		/// <param name="postalCode">Receives the postalCode</param>
		/// <param name="entityType">Receives the entityType</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out string countryRegion
								,out string adminDistrict1
								,out string adminDistrict2
								,out string postalCode
								,out ST_EntityType entityType)
		{
            countryRegion = null;
            adminDistrict1 = null;
            adminDistrict2 = null;
            postalCode = null;
            // Address is the default when entityType is absent or cannot be mapped.
            entityType = ST_EntityType.Address;
            // Attributes may appear in any order; unknown names are ignored and a repeated name
            // keeps its last value.
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "countryRegion":
                        countryRegion = attrVal.Value;
                        break;
                    case "adminDistrict1":
                        adminDistrict1 = attrVal.Value;
                        break;
                    case "adminDistrict2":
                        adminDistrict2 = attrVal.Value;
                        break;
                    case "postalCode":
                        postalCode = attrVal.Value;
                        break;
                    case "entityType":
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attrVal.Value, ST_EntityType.Address);
                        break;
                }
            }		
        }

		/// <summary>
		/// Writes the element of type CT_GeoLocationQuery to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
        /// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="adminDistrict1">The adminDistrict1 to use when writing the element</param>
        /// <param name="adminDistrict2">The adminDistrict2 to use when writing the element</param>
		/// <param name="countryRegion">The countryRegion to use when writing the element</param>
        /// <param name="postalCode">The postalCode to use when writing the element</param>
        /// <param name="entityType">The entityType to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager,string elementName,string adminDistrict1
									,string adminDistrict2
									,string countryRegion
									,string postalCode
									,ST_EntityType entityType)
		{
			// The four place strings are optional and omitted when null; entityType is always
			// written.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			if (adminDistrict1 != null)
			{
				qualifiedAttr = "adminDistrict1";
				unqualifiedAttr = adminDistrict1;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
            if (adminDistrict2 != null)
            {
                qualifiedAttr = "adminDistrict2";
                unqualifiedAttr = adminDistrict2;
                partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
            }
            if (countryRegion != null)
			{
				qualifiedAttr = "countryRegion";
				unqualifiedAttr = countryRegion;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
            if (postalCode != null)
            {
                qualifiedAttr = "postalCode";
                unqualifiedAttr = postalCode;
                partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
            }
            // Written even when it equals the Address default, so the element always carries an
            // entityType.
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
