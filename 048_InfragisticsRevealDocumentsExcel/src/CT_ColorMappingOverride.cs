using Infragistics.Reveal.Documents.OfficeOpenXml.Core;using System;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
/// <summary>
/// This element encapsulates a choice between whether the background1, text1, background2,
/// etc. colors should be mapped.
/// </summary>
internal class CT_ColorMappingOverride : ISupportSetProperty
{
#region Member Variables

/// <summary>
/// Typed as object so it can hold whichever choice the element carries; callers must check its
/// runtime type.
/// </summary>
private object itemField;

#endregion // Member Variables

#region Constructor
public CT_ColorMappingOverride()
{
}
#endregion // Constructor

#region Properties
#region Item

/// <summary>
/// Gets/Sets CT_ColorMappingOverride.Item property
/// </summary>
public object Item
{

get
{

return this.itemField;

}

set
{

this.itemField = value;

}

}

#endregion // Item

#endregion // Properties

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
/// Nothing routed here is kept, so Item stays as set directly.
/// </summary>
void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
{
}

#endregion //ISupportSetProperty Members
}
}
