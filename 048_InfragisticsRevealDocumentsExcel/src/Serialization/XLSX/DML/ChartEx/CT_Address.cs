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
	/// Provides the geo data maps chart extension address element data representing the CT_Address schema.
	/// </summary>
	internal class CT_Address
	{
		#region Constructor

		#endregion //Constructor

		#region Partial Classes

		#endregion //Partial Classes

		#region Members
		string address1Field;
		string countryRegionField;
		string adminDistrict1Field;
		string adminDistrict2Field;
		string postalCodeField;
		string localityField;
		string isoCountryCodeField;
		#endregion //Members
	
		#region Public Properties
		/// <summary>
		/// Gets or sets the address1
		/// </summary>
		public string Address1
        {
            get { return this.address1Field; }
            set { this.address1Field = value; }
        }
		/// <summary>
		/// Gets or sets the countryRegion
		/// </summary>
		public string CountryRegion
        {
            get { return this.countryRegionField; }
            set { this.countryRegionField = value; }
        }
		/// <summary>
		/// Gets or sets the adminDistrict1
		/// </summary>
		public string AdminDistrict1
        {
            get { return this.adminDistrict1Field; }
            set { this.adminDistrict1Field = value; }
        }
		/// <summary>
		/// Gets or sets the adminDistrict2
		/// </summary>
		public string AdminDistrict2
        {
            get { return this.adminDistrict2Field; }
            set { this.adminDistrict2Field = value; }
        }
		/// <summary>
		/// Gets or sets the postalCode
		/// </summary>
		public string PostalCode
        {
            get { return this.postalCodeField; }
            set { this.postalCodeField = value; }
        }
		/// <summary>
		/// Gets or sets the locality
		/// </summary>
		public string Locality
        {
            get { return this.localityField; }
            set { this.localityField = value; }
        }
		/// <summary>
		/// Gets or sets the isoCountryCode
		/// </summary>
		public string IsoCountryCode
        {
            get { return this.isoCountryCodeField; }
            set { this.isoCountryCodeField = value; }
        }
		#endregion //Public Properties
		
		
		#region Util methods
		/// <summary>
		/// Reads the element of type CT_Address from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <returns>An instance of type CT_Address</returns>
		internal static CT_Address Read( XmlPartManagerBase partManager)
		{
			string address1;
			string countryRegion;
			string adminDistrict1;
			string adminDistrict2;
			string postalCode;
			string locality;
			string isoCountryCode;
			// All seven fields start as null inside the overload, so any attribute missing from
			// the element leaves its property null.
			CT_Address.Read(partManager,out address1, out countryRegion, out adminDistrict1, out adminDistrict2, out postalCode, out locality, out isoCountryCode);
			CT_Address address = new CT_Address();
			address.Address1 =  address1;
			address.CountryRegion =  countryRegion;
			address.AdminDistrict1 =  adminDistrict1;
			address.AdminDistrict2 =  adminDistrict2;
			address.IsoCountryCode =  isoCountryCode;
			address.PostalCode =  postalCode;
			address.Locality =  locality;
			return address;
		}

		/// <summary>
		/// Reads the element of type CT_Address from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="address1">Receives the address1</param>
		/// <param name="countryRegion">Receives the countryRegion</param>
        /// <param name="adminDistrict1">Receives the adminDistrict1</param>
        /// <param name="adminDistrict2">Receives the adminDistrict2</param>
        /// <param name="postalCode">Receives the postalCode</param>
        /// <param name="locality">Receives the locality</param>
        /// <param name="isoCountryCode">Receives the isoCountryCode</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out string address1
								,out string countryRegion
								,out string adminDistrict1
								,out string adminDistrict2
								,out string postalCode
								,out string locality
								,out string isoCountryCode)
		{
            address1 = null;
            countryRegion = null;
            adminDistrict1 = null;
            adminDistrict2 = null;
            postalCode = null;
            locality = null;
            isoCountryCode = null;
            // Matching is by name only, so attribute order in the file does not matter; an unknown
            // name is skipped and a repeated one keeps its last value.
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "address1":
                        address1 = attrVal.Value;
                        break;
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
                    case "locality":
                        locality = attrVal.Value;
                        break;
                    case "isoCountryCode":
                        isoCountryCode = attrVal.Value;
                        break;

                }
            }		
        }

		/// <summary>
		/// Writes the element of type CT_Address to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
		/// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="address1">The address1 to use when writing the element</param>
		/// <param name="adminDistrict1">The adminDistrict1 to use when writing the element</param>
		/// <param name="adminDistrict2">The adminDistrict2 to use when writing the element</param>
		/// <param name="countryRegion">The countryRegion to use when writing the element</param>
		/// <param name="isoCountryCode">The isoCountryCode to use when writing the element</param>
		/// <param name="locality">The locality to use when writing the element</param>
		/// <param name="postalCode">The postalCode to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager,string elementName,string address1 = null
									,string adminDistrict1 = null
									,string adminDistrict2 = null
									,string countryRegion = null
									,string isoCountryCode = null
									,string locality = null
									,string postalCode = null)
		{
			// Every address attribute is optional; a null argument omits it, so an element written
			// with only the element name has no attributes.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			// An empty string is still written, since only null is treated as absent.
			if (address1 != null)
			{
				qualifiedAttr = "address1";
				unqualifiedAttr = address1;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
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
			if (isoCountryCode != null)
			{
				qualifiedAttr = "isoCountryCode";
				unqualifiedAttr = isoCountryCode;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (locality != null)
			{
				qualifiedAttr = "locality";
				unqualifiedAttr = locality;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (postalCode != null)
			{
				qualifiedAttr = "postalCode";
				unqualifiedAttr = postalCode;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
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
