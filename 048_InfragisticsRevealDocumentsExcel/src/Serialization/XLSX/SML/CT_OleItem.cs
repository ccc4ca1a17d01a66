/*
 * Describes an OLE item with a name and three optional on/off flags: icon, advise and preferPic.
 * The static Read copies those attributes into out values, and the static Write emits them from
 * arguments. The class has no SetProperty, so it takes no child elements through that route.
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
	 internal class CT_OleItem
		{
			/// <summary>
			/// The three defaults are false, yet Read returns null for an absent flag instead of
			/// these values.
			/// </summary>
			internal const bool DefaultPreferPic = false;
	internal const bool DefaultAdvise = false;
	internal const bool DefaultIcon = false;
	
public CT_OleItem()
			{
			}
		
				public string Name
							{
								get; 
								set; 
							}
				public System.Nullable<bool> Icon
							{
								get; 
								set; 
							}
				public System.Nullable<bool> Advise
							{
								get; 
								set; 
							}
				public System.Nullable<bool> PreferPic
							{
								get; 
								set; 
							}
						
	internal static void Read(
	DocumentTypesPartManagers.XmlPartManagerBase partManager, out string name, out System.Nullable<bool> icon, out System.Nullable<bool> advise, out System.Nullable<bool> preferPic)
	{
		// All out values start null, so a missing attribute is reported as unset.
		name = null;
		icon = default(System.Nullable<bool>);
		advise = default(System.Nullable<bool>);
		preferPic = default(System.Nullable<bool>);
		
		// STAGE 2. PARSE THE ATTRIBUTES
		foreach (DocumentTypesCore.AttributeValue xmlRdrAttr in partManager.XmlReadManager.CurrentElementAttributes)
		{
			DocumentTypesCore.QualifiedNameInfo qualifiedNameInfo = xmlRdrAttr.AttributeName;
			// Unknown attribute names are ignored, and a repeated attribute keeps its last value.
			switch (qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager))
			{
				case "name":
				// The name is copied as given, without conversion.
				name = xmlRdrAttr.Value;
				break;

				case "icon":
				icon = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "advise":
				advise = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				case "preferPic":
				preferPic = DocumentTypesCore.ST_OnOff.ParseBool(xmlRdrAttr.Value);
				break;

				default:
				break;
			}
		} 
	}
	
	/// <summary>
	/// The arguments come in a different order from Read's out parameters: advise, icon, preferPic,
	/// then name.
	/// </summary>
	internal static void Write( DocumentTypesPartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> advise, System.Nullable<bool> icon, System.Nullable<bool> preferPic, string name )
	{
		partManager.XmlWriteManager.WriteStartElement(elementName);
		
		// STAGE 2. WRITE THE ELEMENTS' ATTRIBUTES
		string attributeValue = null;
		string qualifiedName = null;
		// Flags with no value are omitted; false is still written when it is given explicitly.
		if (advise.HasValue)
		{
			qualifiedName = "advise";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(advise.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (icon.HasValue)
		{
			qualifiedName = "icon";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(icon.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		if (preferPic.HasValue)
		{
			qualifiedName = "preferPic";
			attributeValue = DocumentTypesCore.ST_OnOff.ToString(preferPic.Value);
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
		
		// Only a null name is skipped; an empty string still reaches WriteAttribute.
		if (name != null)
		{
			qualifiedName = "name";
			attributeValue = name;
			partManager.XmlWriteManager.WriteAttribute(qualifiedName, attributeValue);
		}
	}
public override string ToString()
{
	// Returns the runtime type name, CT_OleItem.
	Type type = this.GetType();
	if (type != null)
	{
		return type.Name;
	}
	return base.ToString();
}


}
}
