/*
 * Models a DrawingML pattern fill: a preset pattern plus optional foreground and background
 * colors. Read and Write handle only the prst attribute of the current XML element. The colors
 * arrive through SetProperty and Save writes them as children. Save opens the element through
 * Write, writes fgClr and then bgClr when each is present, and closes the element, so one call
 * produces a complete element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_PatternFillProperties : ISupportSetProperty, ISaveToXLSX
{
        private CT_Color_DML fgClrField;
        private CT_Color_DML bgClrField;
        /// <summary>
        /// Nullable, so a pattern read without a prst attribute is saved without one.
        /// </summary>
        private ST_PresetPatternVal? prstField;

        public CT_PatternFillProperties()
        {
        }

        public CT_Color_DML FgClr
        {
            get { return this.fgClrField; }
            set { this.fgClrField = value; }
        }

        public CT_Color_DML BgClr
        {
            get { return this.bgClrField; }
            set { this.bgClrField = value; }
        }

        public ST_PresetPatternVal? Prst
        {
            get { return this.prstField; }
            set { this.prstField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out ST_PresetPatternVal? prst)
        {
            // Null unless a prst attribute is present; default(ST_PresetPatternVal) is passed as
            // the default value to the enum parse.
            prst = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;
                string name = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);

                if (name == "prst")
                    prst = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PresetPatternVal>(attribute.Value, default(ST_PresetPatternVal));
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_PresetPatternVal? prst = null)
        {
            // Opens the element and leaves it open; Save closes it after the color children.
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            if (prst.HasValue)
            {
                attributeName = "prst";
                value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PresetPatternVal>(prst.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    // The BackgroundColor and ForegroundColor ids map to BgClr and FgClr. Other ids are ignored,
    // and a value of the wrong type stores null.
    switch (propId)
    {
case ElementPropertyIds.BackgroundColor:
    this.BgClr = value as CT_Color_DML;
    break;
case ElementPropertyIds.ForegroundColor:
    this.FgClr = value as CT_Color_DML;
    break;
}
}

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }

#region Explicit implementation of ISaveToXLSX
string ISaveToXLSX.ElementName
        {
            get
            {
    return "http://purl.oclc.org/ooxml/drawingml/main/pattFill";
}
}

/// <summary>
/// saveManager is passed on as a WorkbookSaveManagerExcel2007, or as null if it has another type,
/// and the color Save calls receive that value.
/// </summary>
void ISaveToXLSX.Save(XmlPartManagerBase partManager, OfficeOpenXml.Core.XmlWriteManager writer, string elementName, object saveManager)
        {
            Save(partManager, saveManager as WorkbookSaveManagerExcel2007, writer, elementName);
        }
        #endregion Explicit implementation of ISaveToXLSX

        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
        {
            // The element name is fixed to pattFill here, so the elementName argument has no
            // effect on the start element that is written.
            Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/pattFill", this.Prst);

            // Writes fgClr before bgClr, so that order is kept in the saved XML.
            CT_Color_DML foregroundColor = this.FgClr;
            if (foregroundColor != null)
                foregroundColor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fgClr");

            CT_Color_DML backgroundColor = this.BgClr;
            if (backgroundColor != null)
                backgroundColor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bgClr");

            // Pairs with the start element from Write. That element went through
            // partManager.XmlWriteManager and this end goes through writer, so both must be the
            // same writer.
            writer.WriteEndElement();
        }
    }
}
