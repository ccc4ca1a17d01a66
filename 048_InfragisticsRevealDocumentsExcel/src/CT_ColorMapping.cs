using Infragistics.Reveal.Documents.OfficeOpenXml.Core;using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;using System;using System.Collections.Generic;using System.Linq;using System.Text;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
/// <summary>
/// This element defines a mapping between a list of predefined color names (bg1, tx1,
/// bg2, tx2, etc.) and the colors endpoints of an element's color scheme definition
/// in Color Scheme.
/// </summary>
internal class CT_ColorMapping : ISupportSetProperty
{
#region Member Variables

private CT_OfficeArtExtensionList extLstField;

private ST_ColorSchemeIndex bg1Field;

private ST_ColorSchemeIndex tx1Field;

private ST_ColorSchemeIndex bg2Field;

private ST_ColorSchemeIndex tx2Field;

private ST_ColorSchemeIndex accent1Field;

private ST_ColorSchemeIndex accent2Field;

private ST_ColorSchemeIndex accent3Field;

private ST_ColorSchemeIndex accent4Field;

private ST_ColorSchemeIndex accent5Field;

private ST_ColorSchemeIndex accent6Field;

private ST_ColorSchemeIndex hlinkField;

private ST_ColorSchemeIndex folHlinkField;

#endregion // Member Variables

#region Constructor
public CT_ColorMapping()
{
}
#endregion // Constructor

#region Properties

#region ExtLst

/// <summary>
/// Gets/Sets CT_ColorMapping.ExtLst property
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

#region Bg1

/// <summary>
/// Gets/Sets CT_ColorMapping.Bg1 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the background1 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Bg1
{

get
{

return this.bg1Field;

}

set
{

this.bg1Field = value;

}

}

#endregion // Bg1

#region Tx1

/// <summary>
/// Gets/Sets CT_ColorMapping.Tx1 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the text1 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Tx1
{

get
{

return this.tx1Field;

}

set
{

this.tx1Field = value;

}

}

#endregion // Tx1

#region Bg2

/// <summary>
/// Gets/Sets CT_ColorMapping.Bg2 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the background2 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Bg2
{

get
{

return this.bg2Field;

}

set
{

this.bg2Field = value;

}

}

#endregion // Bg2

#region Tx2

/// <summary>
/// Gets/Sets CT_ColorMapping.Tx2 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the text2 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Tx2
{

get
{

return this.tx2Field;

}

set
{

this.tx2Field = value;

}

}

#endregion // Tx2

#region Accent1

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent1 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent1 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent1
{

get
{

return this.accent1Field;

}

set
{

this.accent1Field = value;

}

}

#endregion // Accent1

#region Accent2

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent2 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent2 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent2
{

get
{

return this.accent2Field;

}

set
{

this.accent2Field = value;

}

}

#endregion // Accent2

#region Accent3

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent3 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent3 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent3
{

get
{

return this.accent3Field;

}

set
{

this.accent3Field = value;

}

}

#endregion // Accent3

#region Accent4

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent4 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent4 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent4
{

get
{

return this.accent4Field;

}

set
{

this.accent4Field = value;

}

}

#endregion // Accent4

#region Accent5

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent5 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent5 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent5
{

get
{

return this.accent5Field;

}

set
{

this.accent5Field = value;

}

}

#endregion // Accent5

#region Accent6

/// <summary>
/// Gets/Sets CT_ColorMapping.Accent6 property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the accent6 color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Accent6
{

get
{

return this.accent6Field;

}

set
{

this.accent6Field = value;

}

}

#endregion // Accent6

#region Hlink

/// <summary>
/// Gets/Sets CT_ColorMapping.Hlink property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the hlink color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex Hlink
{

get
{

return this.hlinkField;

}

set
{

this.hlinkField = value;

}

}

#endregion // Hlink

#region FolHlink

/// <summary>
/// Gets/Sets CT_ColorMapping.FolHlink property
/// <para>
/// This element specifies which color within the parent color scheme shall be mapped
/// to the follow links color in the current context.
/// </para>
/// </summary>
public ST_ColorSchemeIndex FolHlink
{

get
{

return this.folHlinkField;

}

set
{

this.folHlinkField = value;

}

}

#endregion // FolHlink

#endregion // Properties

#region Other Methods

        /// <summary>
        /// Builds a mapping from the current element's attributes only; ExtLst is left null because
        /// child elements are not read here.
        /// </summary>
        internal static CT_ColorMapping Read(XmlPartManagerBase partManager)
        {

            // These starting values are overwritten by the out parameters of the call below, which
            // sets each of them before returning.
            ST_ColorSchemeIndex bg1 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex tx1 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex bg2 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex tx2 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent1 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent2 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent3 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent4 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent5 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex accent6 = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex hlink = ST_ColorSchemeIndex.dk1;

            ST_ColorSchemeIndex folHlink = ST_ColorSchemeIndex.dk1;

            Read(partManager, out bg1, out tx1, out bg2, out tx2, out accent1, out accent2, out accent3, out accent4, out accent5, out accent6, out hlink, out folHlink);

            // Every one of the twelve slots is set, so any attribute missing from the element
            // comes back as dk1.
            return new CT_ColorMapping { Accent1 = accent1, Accent2 = accent2, Accent3 = accent3, Accent4 = accent4, Accent5 = accent5, Accent6 = accent6, Bg1 = bg1, Bg2 = bg2, Hlink = hlink, FolHlink = folHlink, Tx1 = tx1, Tx2 = tx2 };

        }


        /// <summary>
        /// Each out value starts at dk1 and changes only when its attribute is present. For
        /// example, an element with just bg1="lt1" gives Bg1 = lt1 and dk1 for the other eleven.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out ST_ColorSchemeIndex bg1, out ST_ColorSchemeIndex tx1, out ST_ColorSchemeIndex bg2, out ST_ColorSchemeIndex tx2, out ST_ColorSchemeIndex accent1, out ST_ColorSchemeIndex accent2, out ST_ColorSchemeIndex accent3, out ST_ColorSchemeIndex accent4, out ST_ColorSchemeIndex accent5, out ST_ColorSchemeIndex accent6, out ST_ColorSchemeIndex hlink, out ST_ColorSchemeIndex folHlink)
        {

            // Out parameters must be assigned before return, and these also act as the defaults
            // for missing attributes.
            bg1 = ST_ColorSchemeIndex.dk1;
            tx1 = ST_ColorSchemeIndex.dk1;
            bg2 = ST_ColorSchemeIndex.dk1;
            tx2 = ST_ColorSchemeIndex.dk1;
            accent1 = ST_ColorSchemeIndex.dk1;
            accent2 = ST_ColorSchemeIndex.dk1;
            accent3 = ST_ColorSchemeIndex.dk1;
            accent4 = ST_ColorSchemeIndex.dk1;
            accent5 = ST_ColorSchemeIndex.dk1;
            accent6 = ST_ColorSchemeIndex.dk1;
            hlink = ST_ColorSchemeIndex.dk1;
            folHlink = ST_ColorSchemeIndex.dk1;

            // A repeated attribute overwrites the earlier value, and unknown names fall through
            // the switch with no effect.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {

                var qualifiedAttributeName = attributeValue.AttributeName;

                string attrName = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrName)
                {

                    case "bg1":
                        // A value that does not parse as ST_ColorSchemeIndex falls back to dk1
                        // instead of failing the read.
                        bg1 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "tx1":
                        tx1 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "bg2":
                        bg2 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "tx2":
                        tx2 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent1":
                        accent1 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent2":
                        accent2 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent3":
                        accent3 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent4":
                        accent4 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent5":
                        accent5 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "accent6":
                        accent6 = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "hlink":
                        hlink = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;

                    case "folHlink":
                        folHlink = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ColorSchemeIndex>(attributeValue.Value, ST_ColorSchemeIndex.dk1);
                        break;


                }

            }

        }


        /// <summary>
        /// Writes all twelve attributes every time, even when a value is dk1, so the output never
        /// relies on a reader's defaults. The element is left open for the caller to close.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_ColorSchemeIndex accent1, ST_ColorSchemeIndex accent2, ST_ColorSchemeIndex accent3, ST_ColorSchemeIndex accent4, ST_ColorSchemeIndex accent5, ST_ColorSchemeIndex accent6, ST_ColorSchemeIndex bg1, ST_ColorSchemeIndex bg2, ST_ColorSchemeIndex folHlink, ST_ColorSchemeIndex hlink, ST_ColorSchemeIndex tx1, ST_ColorSchemeIndex tx2)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");


            string attributeValue = null;
            string attributeName = null;

            // The attributes go out in alphabetical order (accent1-6, bg1, bg2, folHlink, hlink,
            // tx1, tx2), not in the order of the parameters' meaning.
            attributeName = "accent1";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent1);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "accent2";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent2);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "accent3";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent3);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "accent4";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent4);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "accent5";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent5);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "accent6";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(accent6);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "bg1";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(bg1);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "bg2";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(bg2);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "folHlink";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(folHlink);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "hlink";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(hlink);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "tx1";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(tx1);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


            attributeName = "tx2";
            attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ColorSchemeIndex>(tx2);

            partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);


        }

#endregion // Other Methods


        #region ISupportSetProperty Members
        /// <summary>
        /// Only the extension list arrives as a child; the color slots come from attributes through
        /// Read.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.ExtLst_A_OfficeArtExtension:
                    this.ExtLst = value as CT_OfficeArtExtensionList;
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
