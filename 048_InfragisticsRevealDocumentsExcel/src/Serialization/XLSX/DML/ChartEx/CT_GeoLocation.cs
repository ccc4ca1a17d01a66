using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Specifies the geographic location returned from the query.
	/// </summary>
	internal class CT_GeoLocation : ISupportSetProperty
	{
		#region Members
		CT_Address addressField;
		double? latitudeField;
		double? longitudeField;
		string entityNameField;
		ST_EntityType entityTypeField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoLocation as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoLocation()
		 {
		}
		#endregion //Constructor
		
		#region ISetProperty Methods

		/// <summary>
		/// Only the Address child is handled; any other id is ignored.
		/// </summary>
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.Address:
					this.Address = value as CT_Address;
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
		/// <summary>
		/// Gets or sets the address
		/// </summary>
        public CT_Address Address
        {
            get { return this.addressField; }
            set { this.addressField = value; }
        }

		/// <summary>
		/// Gets or sets the latitude
		/// </summary>
        public double? Latitude
        {
            get { return this.latitudeField; }
            set { this.latitudeField = value; }
        }

		/// <summary>
		/// Gets or sets the longitude
		/// </summary>
        public double? Longitude
        {
            get { return this.longitudeField; }
            set { this.longitudeField = value; }
        }

		/// <summary>
		/// Gets or sets the entityName
		/// </summary>
        public string EntityName
        {
            get { return this.entityNameField; }
            set { this.entityNameField = value; }
        }

		/// <summary>
		/// Gets or sets the entityType
		/// </summary>
        public ST_EntityType EntityType
        {
            get { return this.entityTypeField; }
            set { this.entityTypeField = value; }
        }
		#endregion //Public Properties
		
		
		#region Util methods

		/// <summary>
		/// Reads the element of type CT_GeoLocation from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="latitude">Receives the latitude</param>
		/// <param name="longitude">Receives the longitude</param>
        /// <param name="entityName">Receives the entityName</param>
        /// <param name="entityType">Receives the entityType</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out double? latitude
								,out double? longitude
								,out string entityName
								,out ST_EntityType entityType)
		{
            // Latitude and longitude are nullable so that an absent attribute stays distinct from
            // a coordinate of 0.0.
            latitude = default(double?);
            longitude = default(double?);
            entityName = null;
            entityType = ST_EntityType.Address;
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "latitude":
                        // Parsed with the invariant culture to match the "R" text written below;
                        // text that is not a number throws.
                        latitude = new double?(double.Parse(attrVal.Value, CultureInfo.InvariantCulture));
                        break;
                    case "longitude":
                        longitude = new double?(double.Parse(attrVal.Value, CultureInfo.InvariantCulture));
                        break;
                    case "entityName":
                        entityName = attrVal.Value;
                        break;
                    case "entityType":
                        // An entityType text that cannot be mapped falls back to Address rather
                        // than throwing.
                        entityType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_EntityType>(attrVal.Value, ST_EntityType.Address);
                        break;
                }
            }		
        }

		/// <summary>
		/// Writes the element of type CT_GeoLocation to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
        /// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="latitude">The latitude to use when writing the element</param>
		/// <param name="longitude">The longitude to use when writing the element</param>
        /// <param name="entityName">The entityName to use when writing the element</param>
        /// <param name="entityType">The entityType to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager,string elementName,double? latitude
									,double? longitude
									,string entityName
									,ST_EntityType entityType)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			// A coordinate is written only when it has a value, so a null one reads back as null.
			if (latitude.HasValue)
			{
				qualifiedAttr = "latitude";
				unqualifiedAttr = latitude.Value.ToString("R",CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (longitude.HasValue)
			{
				qualifiedAttr = "longitude";
				unqualifiedAttr = longitude.Value.ToString("R",CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (entityName != null)
			{
				qualifiedAttr = "entityName";
				unqualifiedAttr = entityName;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
            // entityType is always written, Address included, because the enum has no absent
            // state.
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
