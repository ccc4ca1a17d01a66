/*
 * Holds three optional on/off flags that say whether a data label shows the series name, the
 * category name and the value. Read reports each flag it finds among the current element's
 * attributes through out parameters and leaves absent ones null. Write emits only the flags that
 * have a value, so a null flag round-trips as an omitted attribute. Conversion to and from text
 * goes through ST_OnOff in both directions.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_DataLabelVisibilities Class

	///<summary>
	///Class to represent CT_DataLabelVisibilities complex type.
	///</summary>
	internal class CT_DataLabelVisibilities
	{
		#region Private Members

		/// <summary>
		/// Null means the attribute was absent, and Write keeps that by not writing it; the same
		/// holds for the two fields below.
		/// </summary>
		private Nullable<bool> seriesNameField;

		private Nullable<bool> categoryNameField;
	
		private Nullable<bool> valueField;

		#endregion // Private Members

		#region Public Methods

		public Nullable<bool> SeriesName 
		{
			get 
			{
				return this.seriesNameField;
			}
			set 
			{
				this.seriesNameField = value;
			}
		}
		
		public Nullable<bool> CategoryName 
		{
			get 
			{
				return this.categoryNameField;
			}
			set 
			{
				this.categoryNameField = value;
			}
		}
		
		public Nullable<bool> Value 
		{
			get 
			{
				return this.valueField;
			}
			set 
			{
				this.valueField = value;
			}
		}
		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// All three outputs are reset to null before the scan, so a flag missing from the element
		/// is reported as null rather than false.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> seriesName, out Nullable<bool> categoryName, out Nullable<bool> value)
		{
			seriesName = null;
			categoryName = null;
			value = null;
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "seriesName":
						seriesName = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "categoryName":
						categoryName = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "value":
						value = ST_OnOff.ParseBool(attribute.Value);
						break;
				}
			}
		}
	
		/// <summary>
		/// The parameter order here is categoryName, seriesName, value, unlike the seriesName,
		/// categoryName, value order of Read's outputs, so positional callers must follow this
		/// list; named arguments avoid the mix-up. Attributes are written in this same order, and
		/// if all three are null only the start tag is written.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<bool> categoryName = null, Nullable<bool> seriesName = null, Nullable<bool> value = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string attributeValue = null;
			string valueName = null;
			if (categoryName.HasValue)
			{
				valueName = "categoryName";
				attributeValue = ST_OnOff.ToString(categoryName.Value);
				partManager.XmlWriteManager.WriteAttribute(valueName, attributeValue);
			}
			if (seriesName.HasValue)
			{
				valueName = "seriesName";
				attributeValue = ST_OnOff.ToString(seriesName.Value);
				partManager.XmlWriteManager.WriteAttribute(valueName, attributeValue);
			}
			if (value.HasValue)
			{
				valueName = "value";
				attributeValue = ST_OnOff.ToString(value.Value);
				partManager.XmlWriteManager.WriteAttribute(valueName, attributeValue);
			}
		}
		#endregion Methods

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_DataLabelVisibilities Class
}
