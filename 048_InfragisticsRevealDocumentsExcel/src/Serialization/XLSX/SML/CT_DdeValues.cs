/*
 * Holds a grid of DDE values: a list of CT_DdeValue children filled through SetProperty, plus
 * optional rows and cols sizes. The static Read turns the element's rows and cols attributes into
 * out values, and Write emits a start tag with whichever sizes are given. Neither static method
 * reads or writes the child values, so the list and the sizes travel separately.
 */
using System;
using System.Collections.Generic;
using System.IO.Compression;
using System.Xml.Serialization;

using DocumentTypesCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using DocumentTypesPartManagers = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using DocumentTypesNamespaces = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using DocumentTypesMath = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NumericalExtensions;
using GeometryTypesDrawing = Infragistics.Reveal.Documents.Excel.Graphics.Types;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	 internal class CT_DdeValues : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
		{
			/// <summary>
			/// Read leaves rows and cols null when they are absent rather than substituting these
			/// defaults of 1.
			/// </summary>
			internal const uint DefaultCols = 1u;
	internal const uint DefaultRows = 1u;
	
public CT_DdeValues()
			{
				// The list is created here so SetProperty can add children without a null check;
				// the private setter keeps it from being replaced from outside.
				this.Value = new System.Collections.Generic.List<CT_DdeValue>();
			}
		
				public System.Collections.Generic.List<CT_DdeValue> Value
							{
								get; 
								private set; 
							}
				public System.Nullable<uint> Rows
							{
								get; 
								set; 
							}
				public System.Nullable<uint> Cols
							{
								get; 
								set; 
							}
						
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out System.Nullable<uint> rows, out System.Nullable<uint> cols)
	{
		rows = default(System.Nullable<uint>);
		cols = default(System.Nullable<uint>);
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
			{
				case "rows":
				// uint.Parse with the invariant culture throws on text such as "-1", "1.5" or
				// "abc", so a bad rows or cols value aborts the read; "3" gives 3. A repeated
				// attribute overwrites the earlier value.
				rows = uint.Parse(xmlRdrAttr.Value, System.Globalization.CultureInfo.InvariantCulture);
				break;

				case "cols":
				cols = uint.Parse(xmlRdrAttr.Value, System.Globalization.CultureInfo.InvariantCulture);
				break;

				default:
				break;
			}
		} 
	}
	
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<uint> cols = default(System.Nullable<uint>), System.Nullable<uint> rows = default(System.Nullable<uint>) )
	{
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// Cols is written before rows, and a null value omits its attribute.
		if (cols.HasValue)
		{
			qualifiedName = "cols";
			attributeValue = cols.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (rows.HasValue)
		{
			qualifiedName = "rows";
			attributeValue = rows.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
	}
	
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			
switch (propId)
{
	case DocumentTypesCore.ElementPropertyIds.CT_DdeValue:
	// Children are appended in the order they arrive; a value that is not a CT_DdeValue is added
	// as a null entry.
	this.Value.Add(value as CT_DdeValue);
	break;

	default:
	break;
}
}
public override string ToString()
{
	// Returns the runtime type name, such as CT_DdeValues.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
