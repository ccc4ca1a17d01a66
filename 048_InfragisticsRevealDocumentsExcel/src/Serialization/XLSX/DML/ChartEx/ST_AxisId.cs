/*
 * Holds an unsigned axis identifier and moves it to and from the XML of a chart extension element.
 * Read scans the current element's attributes for "val" and parses it with invariant culture.
 * Write opens the element, writes the number as its "val" attribute and closes the element unless
 * asked not to. Save passes the stored value to Write, and the implicit conversions let the struct
 * and a plain uint be used in place of each other.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System.Globalization;
    //ECMA-376 5th edition - 21.2.2.1 ST_AxisId (AxisId)
    internal struct ST_AxisId
    {
        /// <summary>
        /// References an ancestor axis id
        /// </summary>
        public uint Value
        {
            get;set;
        }

        internal static ST_AxisId Read(XmlPartManagerBase partManager)
        {
            uint val;
            Read(partManager, out val);
            return new ST_AxisId { Value = val };
        }

        private static void Read(XmlPartManagerBase partManager, out uint val)
        {
            // Stays 0 when the element has no "val" attribute, so a missing id reads as axis 0.
            val = 0;
            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var qn = att.AttributeName;
                var nm = qn.GetStrictQualifiedName(partManager.DocumentManager);
                switch (nm)
                {
                    case "val": 
                        // Throws when the text is not a whole number or is outside 0 to
                        // 4294967295; for example, "-1" fails.
                        val = uint.Parse(att.Value, CultureInfo.InvariantCulture);
                        break;
                    default:
                        break;
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, uint value, bool closeElement = true)
        {
            partManager.XmlWriteManager.WriteStartElement("http://schemas.microsoft.com/office/drawing/2014/chartex/axisId", "cx");
            string strVal = null;
            string nm = null;
            
                nm = "val";
                strVal = value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(nm, strVal);
            
            // Passing false leaves the element open, so the caller can write child content and
            // must close it afterwards.
            if (closeElement)
            {
                partManager.XmlWriteManager.WriteEndElement();
            }
        }

        public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager,
            OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
        {
            Write(partManager, this.Value, true);
        }


        public override string ToString()
        {
            return Value.ToString();
        }

        public static implicit operator uint(ST_AxisId instance)
        {
            return instance.Value;
        }

        public static implicit operator ST_AxisId(uint value)
        {
            return new ST_AxisId { Value = value };
        }
    }
}
