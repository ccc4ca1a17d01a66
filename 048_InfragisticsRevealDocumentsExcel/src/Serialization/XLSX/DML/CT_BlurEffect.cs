/*
 * Models a DrawingML blur effect with an optional radius and grow flag, and converts both to and
 * from attributes of the current XML element. Both stay nullable, so an attribute that was absent
 * when read comes back as null and is not written again, and saved XML gains no attributes the
 * source lacked. Write opens the element in the a prefix and leaves it open for the caller to
 * close.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// Blur effect.
    /// </summary>
    internal class CT_BlurEffect
{
        internal const bool DefaultGrow = true;
        internal const long DefaultRad = 0L;

        private long? radField;
        private bool? growField;

        public CT_BlurEffect()
        {
        }

        public long? Rad
        {
            get { return this.radField; }
            set { this.radField = value; }
        }

        public bool? Grow
        {
            get { return this.growField; }
            set { this.growField = value; }
        }

        internal static void Read(XmlPartManagerBase partManager, out long? rad, out bool? grow)
        {
            // Both start null, so a missing attribute stays distinct from an explicit value such
            // as rad="0".
            rad = null;
            grow = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attribute.AttributeName;

                switch (attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager))
                {
                    case "rad":
                        // Parsed with the invariant culture, so "12700" gives 12700 in any locale;
                        // non-numeric text, or a value outside the long range, throws instead of
                        // being skipped.
                        rad = long.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case "grow":
                        grow = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        /// <summary>
        /// Emits grow before rad, each only when it has a value; the parameter order is the reverse
        /// of Read's outputs, so it matters which argument goes where.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? grow = null, long? rad = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            string value = null;
            string attributeName = null;

            if (grow.HasValue)
            {
                attributeName = "grow";
                value = ST_OnOff.ToString(grow.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            if (rad.HasValue)
            {
                attributeName = "rad";
                value = rad.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}
}
