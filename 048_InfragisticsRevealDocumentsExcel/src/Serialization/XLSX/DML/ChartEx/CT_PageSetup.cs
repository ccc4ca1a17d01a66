/*
 * Models the page-setup attributes of a chartex element, each held as a nullable so an attribute
 * missing from the XML stays null instead of taking a default. The overload with out parameters
 * scans the current element's attributes, and the single-argument Read wraps those values in a new
 * instance. Write emits the same attributes from optional arguments and skips any that are null.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class CT_PageSetup
    {
        /// <summary>
        /// Named defaults for each attribute; Read and Write here never put them in place of null,
        /// so a missing attribute reads back as null, not as these values.
        /// </summary>
        internal const uint DefaultCopies = 1;
        internal const int DefaultVerticalDpi = 600;
        internal const int DefaultHorizontalDpi = 600;
        internal const bool DefaultUseFirstPageNumber = false;
        internal const bool DefaultDraft = false;
        internal const bool DefaultBlackAndWhite = false;
        /// <summary>
        /// The orientation default is the enum's _default member, which is also the fallback handed
        /// to the enum parser in Read.
        /// </summary>
        internal const ST_PageOrientation DefaultOrientation = ST_PageOrientation._default;
        internal const uint DefaultFirstPageNumber = 1;
        internal const uint DefaultPaperSize = 1;

        public uint? PaperSize { get { return this.paperSizeField; } set { this.paperSizeField = value; } }
        private uint? paperSizeField;

        public uint? FirstPageNumber { get { return this.firstPageNumberField; } set { this.firstPageNumberField = value; } }
        private uint? firstPageNumberField;

        public ST_PageOrientation? Orientation { get { return this.orientationField; } set { this.orientationField = value; } }
        private ST_PageOrientation? orientationField;

        public bool? BlackAndWhite { get { return this.blackAndWhiteField; } set { this.blackAndWhiteField = value; } }
        private bool? blackAndWhiteField;

        public bool? Draft { get { return this.draftField; } set { this.draftField = value; } }
        private bool? draftField;

        public bool? UseFirstPageNumber { get { return this.useFirstPageNumberField; } set { this.useFirstPageNumberField = value; } }
        private bool? useFirstPageNumberField;

        public int? HorizontalDpi { get { return this.horizontalDpiField; } set { this.horizontalDpiField = value; } }
        private int? horizontalDpiField;

        public int? VerticalDpi { get { return this.verticalDpiField; } set { this.verticalDpiField = value; } }
        private int? verticalDpiField;

        public uint? Copies { get { return this.copiesField; } set { this.copiesField = value; } }
        private uint? copiesField;

        /// <summary>
        /// Reads the attributes of the element the XML reader is on and returns them as a new
        /// CT_PageSetup; every property not present in the XML is null.
        /// </summary>
        internal static CT_PageSetup Read(XmlPartManagerBase partManager)
        {
            uint? paperSize, firstPageNumber, copies;
            ST_PageOrientation? orientation;
            bool? blackAndWhite, draft, useFirstPageNumber;
            int? horizontalDpi, verticalDpi;

            Read(partManager, out paperSize, out firstPageNumber, out orientation, out blackAndWhite, out draft, out useFirstPageNumber, out horizontalDpi, out verticalDpi, out copies);

            CT_PageSetup pageSetup = new CT_PageSetup()
            {
                PaperSize = paperSize,
                FirstPageNumber = firstPageNumber,
                Orientation = orientation,
                BlackAndWhite = blackAndWhite,
                Draft = draft,
                UseFirstPageNumber = useFirstPageNumber,
                HorizontalDpi = horizontalDpi,
                VerticalDpi = verticalDpi,
                Copies = copies,
            };

            return pageSetup;
        }

        /// <summary>
        /// Must be called while the reader is positioned on the page-setup element, since it reads
        /// CurrentElementAttributes. Every out value starts as null, so attributes absent from the
        /// element stay null and the caller can tell absent from default.
        /// </summary>
        internal static void Read(
            XmlPartManagerBase partManager,
            out uint? paperSize,
            out uint? firstPageNumber,
            out ST_PageOrientation? orientation,
            out bool? blackAndWhite,
            out bool? draft,
            out bool? useFirstPageNumber,
            out int? horizontalDpi,
            out int? verticalDpi,
            out uint? copies)
        {
            paperSize = null;
            firstPageNumber = null;
            orientation = null;
            blackAndWhite = null;
            draft = null;
            useFirstPageNumber = null;
            horizontalDpi = null;
            verticalDpi = null;
            copies = null;

            // Attributes are handled in document order; a repeated attribute overwrites the
            // earlier value, and any name not in the switch is skipped without error.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // The strict qualified name is compared with the plain ChartExAttributes strings,
                // so only a name that resolves to exactly, say, "paperSize" selects that case.
                switch (attribute.AttributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case ChartExAttributes.paperSize:
                        // Parsing uses the invariant culture and throws on bad text: "9" gives 9,
                        // while "-1" or "abc" makes uint.Parse throw an OverflowException or
                        // FormatException that escapes this method.
                        paperSize = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case ChartExAttributes.firstPageNumber:
                        firstPageNumber = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case ChartExAttributes.orientation:
                        // _default is passed to the parser as its fallback value.
                        orientation = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PageOrientation>(attribute.Value, ST_PageOrientation._default);
                        break;

                    case ChartExAttributes.blackAndWhite:
                        // The on/off attributes go through ST_OnOff.ParseBool, the same type Write
                        // uses to turn the bools back into text.
                        blackAndWhite = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case ChartExAttributes.draft:
                        draft = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case ChartExAttributes.useFirstPageNumber:
                        useFirstPageNumber = ST_OnOff.ParseBool(attribute.Value);
                        break;

                    case ChartExAttributes.horizontalDpi:
                        // DPI values are signed ints, unlike the uint counts above, so a negative
                        // value parses here without error.
                        horizontalDpi = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case ChartExAttributes.verticalDpi:
                        verticalDpi = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;

                    case ChartExAttributes.copies:
                        copies = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the start tag with the cx prefix plus one attribute per non-null argument; it
        /// writes no end tag, so closing the element is left to the caller. Every argument after
        /// elementName defaults to null, so a call can name only what it needs: Write(pm, name,
        /// copies: 2) emits only copies="2".
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? blackAndWhite = null, uint? copies = null, bool? draft = null, uint? firstPageNumber = null, int? horizontalDpi = null, ST_PageOrientation? orientation = null, uint? paperSize = null, bool? useFirstPageNumber = null, int? verticalDpi = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

            // Scratch variables reused by each attribute block below.
            string attributeValue = null;
            string attributeName = null;

            // Attributes are written in alphabetical name order, not the order Read checks them
            // in; Read doesn't depend on order, so each value survives a round trip.
            if (blackAndWhite != null)
            {
                attributeName = ChartExAttributes.blackAndWhite;
                // Booleans are written through ST_OnOff.ToString, matching ST_OnOff.ParseBool in
                // Read.
                attributeValue = ST_OnOff.ToString(blackAndWhite.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (copies != null)
            {
                attributeName = ChartExAttributes.copies;
                // Numbers are formatted with the invariant culture so they parse back with the
                // invariant-culture Parse calls in Read.
                attributeValue = copies.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (draft != null)
            {
                attributeName = ChartExAttributes.draft;
                attributeValue = ST_OnOff.ToString(draft.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (firstPageNumber != null)
            {
                attributeName = ChartExAttributes.firstPageNumber;
                attributeValue = firstPageNumber.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (horizontalDpi != null)
            {
                attributeName = ChartExAttributes.horizontalDpi;
                attributeValue = horizontalDpi.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (orientation != null)
            {
                attributeName = ChartExAttributes.orientation;
                // Enum text comes from GetEnumAttributeString, used here where Read uses
                // ParseAttributeEnumValue.
                attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(orientation.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (paperSize != null)
            {
                attributeName = ChartExAttributes.paperSize;
                attributeValue = paperSize.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (useFirstPageNumber != null)
            {
                attributeName = ChartExAttributes.useFirstPageNumber;
                attributeValue = ST_OnOff.ToString(useFirstPageNumber.Value);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }

            if (verticalDpi != null)
            {
                attributeName = ChartExAttributes.verticalDpi;
                attributeValue = verticalDpi.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
        }

        /// <summary>
        /// Returns the runtime type name, so a subclass shows its own name.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
    }
}
