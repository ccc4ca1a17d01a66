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
	/// Represents the geographic data required to allow an application to show a map of geographic data.
	/// </summary>
	internal class CT_GeoData : ISupportSetProperty
	{
		#region Members
		List<string> copyrightsField;
		string entityNameField;
		string entityIdField;
		double eastField;
		double westField;
		double northField;
		double southField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoData as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoData()
		 {
            // Both lists are created here and only ever appended to, so callers can add to them
            // without a null check.
            this.GeoPolygons = new List<CT_GeoPolygon>();
			this.Copyrights = new List<string>();
		}
		#endregion //Constructor
		
		#region ISetProperty Methods

		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			// Each call for a list property appends one item rather than replacing the list, so
			// repeated child elements accumulate in document order; other ids are ignored.
			switch (propId)
			{
				case ElementPropertyIds.Copyrights:
					((List<string>)this.Copyrights).Add(value as string);
					break;
				
				case ElementPropertyIds.GeoPolygons:
					((List<CT_GeoPolygon>)this.GeoPolygons).Add(value as CT_GeoPolygon);
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
        /// <summary>
        /// Gets a list of CT_GeoPolygon 
        /// </summary>
        public List<CT_GeoPolygon> GeoPolygons { get; private set; }

        /// <summary>
        /// Gets a list of string 
        /// </summary>
        public List<string> Copyrights{ get; private set; }

        /// <summary>
		/// Gets or sets the entityName
		/// </summary>
        public string EntityName
        {
            get { return this.entityNameField; }
            set { this.entityNameField = value; }
        }

		/// <summary>
		/// Gets or sets the entityId
		/// </summary>
        public string EntityId
        {
            get { return this.entityIdField; }
            set { this.entityIdField = value; }
        }

		/// <summary>
		/// Gets or sets the east
		/// </summary>
		public double East
        {
            get { return this.eastField; }
            set { this.eastField = value; }
        }
		/// <summary>
		/// Gets or sets the west
		/// </summary>
		public double West
        {
            get { return this.westField; }
            set { this.westField = value; }
        }
		/// <summary>
		/// Gets or sets the north
		/// </summary>
		public double North
        {
            get { return this.northField; }
            set { this.northField = value; }
        }
		/// <summary>
		/// Gets or sets the south
		/// </summary>
		public double South
        {
            get { return this.southField; }
            set { this.southField = value; }
        }
		#endregion //Public Properties
		
		
		#region Util methods
		/// <summary>
		/// Reads the element of type CT_GeoData from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <returns>An instance of type CT_GeoData</returns>
		internal static CT_GeoData Read( XmlPartManagerBase partManager)
		{
			string entityName;
			string entityId;
			double east;
			double west;
			double north;
			double south;
			CT_GeoData.Read(partManager,out entityName, out entityId, out east, out west, out north, out south);
			CT_GeoData geoData = new CT_GeoData();
			geoData.East =  east;
			geoData.West =  west;
			geoData.North =  north;
			geoData.South =  south;
			geoData.EntityId =  entityId;
			geoData.EntityName =  entityName;
			return geoData;
		}

		/// <summary>
		/// Reads the element of type CT_GeoData from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="entityName">Receives the entityName</param>
		/// <param name="entityId">Receives the entityId</param>
		/// <param name="east">Receives the east</param>
		/// <param name="west">Receives the west</param>
		/// <param name="north">Receives the north</param>
		/// <param name="south">Receives the south</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out string entityName
								,out string entityId
								,out double east
								,out double west
								,out double north
								,out double south)
		{
            entityName = null;
            entityId = null;
            // The bounds default to 0.0 when absent, so a missing bound cannot be told apart from
            // one that is really zero.
            east = 0.0;
            west = 0.0;
            north = 0.0;
            south = 0.0;
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "entityName":
                        entityName = attrVal.Value;
                        break;
                    case "entityId":
                        entityId = attrVal.Value;
                        break;
                    case "east":
                        // Parsed with the invariant culture, so "12.5" reads the same on every
                        // machine; text that is not a number throws.
                        east = double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
                        break;
                    case "west":
                        west = double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
                        break;
                    case "north":
                        north = double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
                        break;
                    case "south":
                        south = double.Parse(attrVal.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }		
        }

		/// <summary>
		/// Writes the element of type CT_GeoData to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
		/// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="east">The east to use when writing the element</param>
		/// <param name="entityId">The entityId to use when writing the element</param>
		/// <param name="entityName">The entityName to use when writing the element</param>
		/// <param name="north">The north to use when writing the element</param>
		/// <param name="south">The south to use when writing the element</param>
		/// <param name="west">The west to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager,string elementName
									,double east
									,string entityId
									,string entityName
									,double north
									,double south
									,double west)
		{
			// The four bounds are always written, and the two entity strings only when not null.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			qualifiedAttr = "east";
			// The "R" round-trip format keeps every digit needed for the double to parse back to
			// exactly the same value.
			unqualifiedAttr = east.ToString("R",CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			if (entityId != null)
			{
				qualifiedAttr = "entityId";
				unqualifiedAttr = entityId;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (entityName !=null)
			{
				qualifiedAttr = "entityName";
				unqualifiedAttr = entityName;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			qualifiedAttr = "north";
			unqualifiedAttr = north.ToString("R",CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			qualifiedAttr = "south";
			unqualifiedAttr = south.ToString("R",CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			qualifiedAttr = "west";
			unqualifiedAttr = west.ToString("R",CultureInfo.InvariantCulture);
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
