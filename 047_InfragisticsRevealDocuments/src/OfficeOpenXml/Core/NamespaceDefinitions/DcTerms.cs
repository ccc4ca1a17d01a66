/*
 * Reads and writes the created and modified date-time elements of the core-properties part. It
 * also supplies the dcterms namespace URI and prefix through one shared Instance. Both elements go
 * through the base ReadXmlDateTimeElement and WriteXmlDateTimeElement helpers. Their names are
 * strict qualified names: the URI, which already ends in a slash, followed by the local name. The
 * prefix is declared on the core-properties root by CoreProperties.WriteCorePropertiesElement.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class DcTerms : XmlNamespaceDefinitionBase
    {
        private const string Namespace = "http://purl.org/dc/terms/";
        private const string _NamespacePrefix = "dcterms";

        public const string created = Namespace + "created"; //W3CDTF
        public const string modified = Namespace + "modified"; //W3CDTF
        public const string W3CDTF = Namespace + "W3CDTF"; //xsi:type raw value is dcterms:W3CDTF

        public static readonly DcTerms Instance = new DcTerms();

        #region Constructor

        private DcTerms()
        {
        }

        #endregion

        #region Base class overrides

        /// <summary>
        /// Returns the same URI for every conformance class.
        /// </summary>
        public override string GetNamespaceUri(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                case ST_ConformanceClass.Strict:
                case ST_ConformanceClass.Transitional:
                default:
                    return Namespace;
            }
        }

        public override string NamespacePrefix
        {
            get { return _NamespacePrefix; }
        }

        #endregion

        /// <summary>
        /// Date conversion is left to ReadXmlDateTimeElement; this method only supplies the element
        /// name. WriteCreatedElement uses the same name, so a change to the constant affects
        /// reading and writing alike.
        /// </summary>
        public static void ReadCreatedElement(XmlPartManagerBase partManager,
                                              out DateTime value)
        {
            ReadXmlDateTimeElement(partManager,
                                   created,
                                   out value);
        }

        public static void WriteCreatedElement(XmlPartManagerBase partManager,
                                               DateTime value)
        {
            WriteXmlDateTimeElement(partManager,
                                    created,
                                    _NamespacePrefix,
                                    value);
        }

        public static void ReadModifiedElement(XmlPartManagerBase partManager,
                                               out DateTime value)
        {
            ReadXmlDateTimeElement(partManager,
                                   modified,
                                   out value);
        }

        public static void WriteModifiedElement(XmlPartManagerBase partManager,
                                                DateTime value)
        {
            WriteXmlDateTimeElement(partManager,
                                    modified,
                                    _NamespacePrefix,
                                    value);
        }
    }
}
