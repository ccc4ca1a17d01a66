/*
 * Models a DrawingML color change effect: a from color, a to color and an optional useA flag. Only
 * the flag passes through the static Read and Write. The two colors are set through SetProperty
 * instead. Write opens the element in the a prefix and leaves it open, so the caller writes any
 * color children and then closes it.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_ColorChangeEffect : ISupportSetProperty
{
        internal const bool DefaultUseA = true;

        private CT_Color_DML clrFromField;
        private CT_Color_DML clrToField;
        /// <summary>
        /// Nullable, so an element without useA is kept that way rather than being given a value.
        /// </summary>
        private bool? useAField;

        public CT_ColorChangeEffect()
        {
        }

        public CT_Color_DML ClrFrom
        {
            get { return this.clrFromField; }
            set { this.clrFromField = value; }
        }

        public CT_Color_DML ClrTo
        {
            get { return this.clrToField; }
            set { this.clrToField = value; }
        }

        public bool? UseA
        {
            get { return this.useAField; }
            set { this.useAField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out bool? useA)
        {
            // Stays null unless a useA attribute is present, in which case ST_OnOff.ParseBool
            // turns its text into a bool.
            useA = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;
                string name = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);

                if (name == "useA")
                    useA = ST_OnOff.ParseBool(attribute.Value);
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? useA = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            // Written only when set, so an effect that was read without useA is saved without it.
            if (useA.HasValue)
            {
                attributeName = "useA";
                value = ST_OnOff.ToString(useA.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    // Routes each color by its id. Ids other than ClrFrom and ClrTo are ignored, and a value that
    // is not a CT_Color_DML stores null.
    switch (propId)
    {
case ElementPropertyIds.ClrFrom:
    this.ClrFrom = value as CT_Color_DML;
    break;
case ElementPropertyIds.ClrTo:
    this.ClrTo = value as CT_Color_DML;
    break;
}
}
#endregion

        /// <summary>
        /// Gives the class name only, like the other effect classes here.
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}
}
