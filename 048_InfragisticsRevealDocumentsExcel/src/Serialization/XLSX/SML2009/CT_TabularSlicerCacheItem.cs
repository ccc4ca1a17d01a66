/*
 * Represents one item of a tabular slicer cache, made up of a required index x and two optional
 * on/off flags, s and nd. The static Read takes all three from the current element's attributes
 * into out parameters. Write writes them onto a newly opened element, dropping null flags but
 * always writing x. Read returns x, s, nd, while Write takes nd, s, x, so positional calls must be
 * checked against the parameter names.
 */
using Infragistics.Reveal.Documents.Excel.Documents;
using Infragistics.Reveal.Documents.Excel.Serialization.ECMA;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Helpers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Namespaces;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.PivotTable;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Workbook;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Worksheet;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009.PivotTable;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WML;
using Infragistics.Reveal.Documents.Excel.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TabularSlicerCacheItem
	{
							
///<summary>
///Default value for ND.
///</summary>
internal const bool DefaultNd = false;
				
///<summary>
///Default value for S.
///</summary>
internal const bool DefaultS = false;
		/// <summary>
		/// Non-nullable; a missing x reads as 0 and cannot be told apart from an explicit 0.
		/// </summary>
		private uint xField;

		/// <summary>
		/// Nullable, so an absent attribute stays null; Read does not substitute DefaultS or
		/// DefaultNd, which are both false.
		/// </summary>
		private System.Nullable<bool> sField;

		private System.Nullable<bool> ndField;

		/// <remarks/>
		public CT_TabularSlicerCacheItem()
		{
		}
		
		/// <summary>
		///Gets or sets the X element value.
		///</summary>
		public uint X
		{
			get
			{
				return this.xField;
			}
			set
			{
				this.xField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the S element value.
		///</summary>
		public System.Nullable<bool> S
		{
			get
			{
				return this.sField;
			}
			set
			{
				this.sField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the Nd element value.
		///</summary>
		public System.Nullable<bool> Nd
		{
			get
			{
				return this.ndField;
			}
			set
			{
				this.ndField = value;
			}
		}
				/// <summary>
				/// x starts at 0 and both flags at null; only matching attributes change them.
				/// </summary>
				internal static void Read(XmlPartManagerBase partManager, out uint x, out System.Nullable<bool> s, out System.Nullable<bool> nd)
				{			
			x = default(uint);        
			s = default(System.Nullable<bool>);        
			nd = default(System.Nullable<bool>);
			
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				switch(attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{					
					case "x":					
						// Invariant-culture parse, so "15" gives 15; invalid or out-of-range text
						// throws.
						x = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);						
						break;					
					case "s":					
						s = ST_OnOff.ParseBool(attribute.Value);						
						break;					
					case "nd":					
						nd = ST_OnOff.ParseBool(attribute.Value);						
						break;
				}
			}
		}
		/// <summary>
		/// Attributes are written in the order nd, s, x.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<bool> nd, System.Nullable<bool> s, uint x)
				{			
			string value = null;			
			string attrName = null;						
						
			partManager.XmlWriteManager.WriteStartElement(elementName);
			
			
			
			if (nd.HasValue == true)
			{
				attrName = "nd";				
				value = ST_OnOff.ToString(nd.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			if (s.HasValue == true)
			{
				attrName = "s";				
				value = ST_OnOff.ToString(s.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
			// x is always written, because a uint has no absent form.
			attrName = "x";			
			value = System.Xml.XmlConvert.ToString(x);
			partManager.XmlWriteManager.WriteAttribute(attrName, value);			
		}
		
			
	}
}
