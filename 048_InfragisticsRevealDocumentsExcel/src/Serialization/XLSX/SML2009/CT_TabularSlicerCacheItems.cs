/*
 * Represents the list of items in a tabular slicer cache together with an optional count
 * attribute. The static Read takes count from the current element. Write opens a named element,
 * writes count only when it has a value, and does not close the element. Nothing here ties count
 * to the number of entries in the list.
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
using System.Collections.Generic;
using System.Xml;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	internal class CT_TabularSlicerCacheItems
	{
		/// <summary>
		/// Null until assigned.
		/// </summary>
		private List<CT_TabularSlicerCacheItem> iField;

		/// <summary>
		/// Nullable, so an absent count reads as null rather than 0.
		/// </summary>
		private System.Nullable<uint> countField;

		/// <remarks/>
		public CT_TabularSlicerCacheItems()
		{
		}
		
		/// <summary>
		///Gets or sets the I element value.
		///</summary>
		public List<CT_TabularSlicerCacheItem> I
		{
			get
			{
				return this.iField;
			}
			set
			{
				this.iField = value;
			}
		}

		
		/// <summary>
		///Gets or sets the Count attribute value.
		///</summary>
		public System.Nullable<uint> Count
		{
			get
			{
				return this.countField;
			}
			set
			{
				this.countField = value;
			}
		}
				internal static void Read(XmlPartManagerBase partManager, out System.Nullable<uint> count)
				{			
			// count starts null, and other attributes are skipped.
			count = default(System.Nullable<uint>);
			
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				switch(attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{					
					case "count":					
						// Invariant-culture parse; "8" gives 8, while negative or non-numeric text
						// throws.
						count = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);						
						break;
				}
			}
		}
		/// <summary>
		/// With the default count of null, only the start element is produced.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<uint> count = default)
				{			
			string value = null;			
			string attrName = null;						
						
			partManager.XmlWriteManager.WriteStartElement(elementName);
						
			
			// A count of 0 is still written as count="0"; only null leaves the attribute out.
			if (count.HasValue == true)
			{
				attrName = "count";				
				value = System.Xml.XmlConvert.ToString(count.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, value);
			}			
		}
		
			
	}
}
