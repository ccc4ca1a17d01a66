/*
 * Models a DDE value entry: a text value set through SetProperty plus an optional type attribute
 * "t". The static Read moves that attribute from the current XML element into an out value, and
 * the static Write moves it from an argument into a new start tag. Neither static method touches
 * an instance, so the caller carries the value between them and the object.
 */
using System;
using System.IO.Compression;
using System.Xml.Serialization;

using DocumentTypesCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using DocumentTypesPartManagers = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using DocumentTypesNamespaces = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using DocumentTypesMath = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NumericalExtensions;
using GeometryTypesDrawing = Infragistics.Reveal.Documents.Excel.Graphics.Types;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	 internal class CT_DdeValue : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
		{
			/// <summary>
			/// Read does not apply this constant: when no "t" attribute is present, the out value
			/// stays null.
			/// </summary>
			internal const ST_DdeValueType DefaultT = ST_DdeValueType.n;
	
public CT_DdeValue()
			{
			}
		
					public string Val 
					{
						get;
						set; 
					}
				public System.Nullable<ST_DdeValueType> T
							{
								get; 
								set; 
							}
						
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out System.Nullable<ST_DdeValueType> t)
	{
		t = default(System.Nullable<ST_DdeValueType>);
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			string qName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
			switch (qName)
			{
				case "t":
				// If the element repeats "t", the later value overwrites the earlier one.
				t = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DdeValueType>(xmlRdrAttr.Value, ST_DdeValueType.nil);
				break;

				default:
				break;
			}
		} 
	}
	
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<ST_DdeValueType> t = default(System.Nullable<ST_DdeValueType>) )
	{
		// Only the start tag and its attribute are written here; the method neither writes content
		// nor ends the element.
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// A null t leaves the attribute out, so the default type n is written only when it is
		// passed explicitly.
		if (t.HasValue)
		{
			qualifiedName = "t";
			attributeValue = DocumentTypesNamespaces.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_DdeValueType>(t.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
	}
	
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			
switch (propId)
{
	case DocumentTypesCore.ElementPropertyIds.v:
	// The as cast turns a value that is not a string into null instead of throwing; any other
	// property id is ignored.
	this.Val = value as string;
	break;

	default:
	break;
}
}
public override string ToString()
{
	// GetType never returns null, so this yields the runtime type name, such as CT_DdeValue.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
