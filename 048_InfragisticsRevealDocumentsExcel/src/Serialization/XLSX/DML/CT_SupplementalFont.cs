/*
 * Holds one supplemental font mapping as a script string and a typeface string. The static Read
 * and Write move these between XML attributes and values. Neither method uses an instance, so the
 * caller copies the out values into Script and Typeface.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_SupplementalFont   
    {
        private string scriptField;
        private string typefaceField;

        /// <summary>
        /// Script Language
        /// </summary>
        /// <remarks>
        /// It's xml type string, namely [text] .  </remarks>
        public string Script
        {
            get {
                return this.scriptField;
            }
            set {
                this.scriptField = value;
            }
        }

        /// <summary>
        /// Typeface
        /// </summary>
        /// <remarks>
        /// It's xml type string, namely [text] .  </remarks>
        public string Typeface
        {
            get {
                return this.typefaceField;
            }
            set {
                this.typefaceField = value;
            }
        }
        /// <summary>
        /// Both outputs start null, and each keeps the last matching attribute. An element with
        /// only a typeface attribute yields a null script. Values are kept as raw strings with no
        /// checks, and other attribute names are ignored.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase  partManager, out string  script, out string  typeface)
        {
            script = null;
            typeface = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qname = attr.AttributeName;
                string strictName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                switch(strictName) {
                    case "script":
                        script = attr.Value;
                        break;
                    case "typeface":
                        typeface = attr.Value;
                        break;
                }
            }
        }
        /// <summary>
        /// Writes script before typeface and skips either one when it is null, so (null, null)
        /// gives a bare start element. No end tag is written here.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string script, string typeface)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string strValue;
            string qname;
            if (script != null)
            {
                qname = "script";
                strValue = script;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
            if (typeface != null)
            {
                qname = "typeface";
                strValue = typeface;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
        }
        /// <summary>
        /// Returns "CT_SupplementalFont", not the script or typeface.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();
            if (t != null)
            {
                return t.Name;
            }
            return base.ToString();
        }
    }
}
