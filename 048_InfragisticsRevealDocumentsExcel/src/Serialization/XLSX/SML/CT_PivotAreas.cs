/*
 * Groups pivot areas: a list of CT_PivotArea children appended through SetProperty and a count
 * attribute that the static Read and Write move between XML and plain values. The count is read
 * and written independently of the list, so nothing here keeps the two in step.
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
	 internal class CT_PivotAreas : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
		{
			
/// <summary>
/// Null until a list is assigned. The constructor does not create one, so PivotArea must be set
/// before SetProperty adds a child, or the Add call throws NullReferenceException.
/// </summary>
private System.Collections.Generic.List<CT_PivotArea> pivotAreaField;

private uint countField;

public CT_PivotAreas()
			{
			}
		
							public System.Collections.Generic.List<CT_PivotArea> PivotArea
							{
								get
								{
									return this.pivotAreaField;
								}
								set
								{
									this.pivotAreaField = value;
								}
							}
						
							public uint Count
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
						
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out uint count)
	{
		// An element without a count attribute reads as 0.
		count = 0u;
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			string qName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			switch (qName)
			{
				case "count":
				// uint.Parse throws on text such as "-1" or "abc"; a repeated count overwrites the
				// earlier one.
				count = uint.Parse(xmlRdrAttr.Value, System.Globalization.CultureInfo.InvariantCulture);
				break;

				default:
				break;
			}
		} 
	}
	
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, uint count )
	{
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// count is written unconditionally, including when it is 0.
		qualifiedName = "count";
		attributeValue = count.ToString(System.Globalization.CultureInfo.InvariantCulture);
		partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
	}
	
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			
switch (propId)
{
	case DocumentTypesCore.ElementPropertyIds.pivotArea:
	// Children are appended in arrival order; a value of another type is added as null.
	this.PivotArea.Add(value as CT_PivotArea);
	break;

	default:
	break;
}
}
public override string ToString()
{
	// Returns the runtime type name, CT_PivotAreas.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
