using Infragistics.Reveal.Documents.OfficeOpenXml.Core;using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;using System;using System.Collections.Generic;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
/// <summary>
/// This element contains all theme content as individual elements such as clrScheme,
/// fontScheme, etc.
/// </summary>
internal class CT_OfficeStyleSheet : ISupportSetProperty
{
#region Member Variables


private CT_BaseStyles themeElementsField;

private CT_ObjectStyleDefaults objectDefaultsField;

private System.Collections.Generic.List<CT_ColorSchemeAndMapping> extraClrSchemeLstField;

private System.Collections.Generic.List<CT_CustomColor> custClrLstField;

private CT_OfficeArtExtensionList extLstField;

private string nameField;

#endregion // Member Variables

#region Constructor
public CT_OfficeStyleSheet()
{
}
#endregion // Constructor

#region Properties
#region ThemeElements

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.ThemeElements property
/// <para>
/// This element contains all theme content as individual elements such as clrScheme,
/// fontScheme, etc.
/// </para>
/// </summary>
public CT_BaseStyles ThemeElements
{

get
{

return this.themeElementsField;

}

set
{

this.themeElementsField = value;

}

}

#endregion // ThemeElements

#region ObjectDefaults

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.ObjectDefaults property
/// </summary>
public CT_ObjectStyleDefaults ObjectDefaults
{

get
{

return this.objectDefaultsField;

}

set
{

this.objectDefaultsField = value;

}

}

#endregion // ObjectDefaults

#region ExtraClrSchemeLst

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.ExtraClrSchemeLst property
/// </summary>
public System.Collections.Generic.List<CT_ColorSchemeAndMapping> ExtraClrSchemeLst
{

get
{

return this.extraClrSchemeLstField;

}

set
{

this.extraClrSchemeLstField = value;

}

}

#endregion // ExtraClrSchemeLst

#region CustClrLst

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.CustClrLst property
/// </summary>
public System.Collections.Generic.List<CT_CustomColor> CustClrLst
{

get
{

return this.custClrLstField;

}

set
{

this.custClrLstField = value;

}

}

#endregion // CustClrLst

#region ExtLst

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.ExtLst property
/// <para>
/// This element specifies a list between group of extensions which extend the Office
/// Drawing compatible application.
/// </para>
/// </summary>
public CT_OfficeArtExtensionList ExtLst
{

get
{

return this.extLstField;

}

set
{

this.extLstField = value;

}

}

#endregion // ExtLst

#region Name

/// <summary>
/// Gets/Sets CT_OfficeStyleSheet.Name property
/// <para>
/// This attribute specifies the name of this Office theme definition.
/// </para>
/// </summary>
public string Name
{

get
{

return this.nameField;

}

set
{

this.nameField = value;

}

}

#endregion // Name

#endregion // Properties

#region Other Methods

internal static void Read(XmlPartManagerBase partManager, out string name)
{
// Starts as null so a missing "name" attribute reads back as null rather than as an empty string.
name = null;


// Attributes other than "name" are passed over without error, so unknown or extension attributes
// do not stop the read.
foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
{

var qualifiedAttributeName = attributeValue.AttributeName;

// Matching is on the strict qualified name resolved through the document manager, so the
// comparison below uses the bare attribute name.
string attrName = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);


switch (attrName)
{

case "name":

					name = attributeValue.Value;

					break;


}

}

}


/// <summary>
/// Opens the element in the "a" prefix and writes only the optional name attribute; the element is
/// left open here, so the caller must write any children and close it.
/// </summary>
internal static void Write(XmlPartManagerBase partManager, string elementName, string name = null)
{
partManager.XmlWriteManager.WriteStartElement(elementName, "a");


string attributeValue = null;
string attributeName = null;

// A null name writes no attribute at all, which Read turns back into null.
if (name != null)
{
attributeName = "name";
attributeValue = name;

partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);

}


}

#endregion // Other Methods

#region ToString Method
/// <summary>
/// Returns the name of this Type
/// </summary>
/// <returns>The name of this Type.</returns>
public override string ToString()
{
    Type itemType = this.GetType();

    if (itemType != null)
        return itemType.Name;
    else
        return base.ToString();
}
#endregion ToString Method
#region ISupportSetProperty Members

/// <summary>
/// Child elements routed here are dropped, so ThemeElements, ObjectDefaults and the lists are never
/// filled through this path.
/// </summary>
void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
{
}

#endregion //ISupportSetProperty Members
}
}
