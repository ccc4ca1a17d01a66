using Infragistics.Reveal.Documents.OfficeOpenXml.Core;using System;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
/// <summary>
/// This element contains a choice between element components which shall override the
/// individual theme components defined for that document.
/// </summary>
internal class CT_BaseStylesOverride : ISupportSetProperty
{
#region Member Variables

private CT_ColorScheme clrSchemeField;

private CT_FontScheme fontSchemeField;

private CT_StyleMatrix fmtSchemeField;

#endregion // Member Variables

#region Constructor
public CT_BaseStylesOverride()
{
}
#endregion // Constructor

#region Properties
#region ClrScheme

/// <summary>
/// Gets/Sets CT_BaseStylesOverride.ClrScheme property
/// </summary>
public CT_ColorScheme ClrScheme
{

get
{

return this.clrSchemeField;

}

set
{

this.clrSchemeField = value;

}

}

#endregion // ClrScheme

#region FontScheme

/// <summary>
/// Gets/Sets CT_BaseStylesOverride.FontScheme property
/// </summary>
public CT_FontScheme FontScheme
{

get
{

return this.fontSchemeField;

}

set
{

this.fontSchemeField = value;

}

}

#endregion // FontScheme

#region FmtScheme

/// <summary>
/// Gets/Sets CT_BaseStylesOverride.FmtScheme property
/// </summary>
public CT_StyleMatrix FmtScheme
{

get
{

return this.fmtSchemeField;

}

set
{

this.fmtSchemeField = value;

}

}

#endregion // FmtScheme

#endregion // Properties

#region ISupportSetProperty Members

/// <summary>
/// Each scheme id sets its own slot, so an override may fill any mix of the three. Wrong-typed
/// values become null.
/// </summary>
public void SetProperty(ElementPropertyIds propId, object value)
{
switch(propId)
{
case ElementPropertyIds.ClrScheme:
this.ClrScheme = value as CT_ColorScheme;
break;
case ElementPropertyIds.FontScheme:
this.FontScheme = value as CT_FontScheme;
break;
case ElementPropertyIds.FmtScheme:
this.FmtScheme = value as CT_StyleMatrix;
break;
}
}

#endregion //ISupportSetProperty Members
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
}
}
