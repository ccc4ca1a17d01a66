/*
 * Reads and writes the cp-namespace elements of the Open Packaging core-properties part. It also
 * supplies that namespace's URI and prefix to the shared XML helpers through one static Instance.
 * Element names are kept as strict qualified names: the namespace URI, a "/" and the local name.
 * The read side compares against that form, and the write side passes it to WriteStartElement with
 * the "cp" prefix. Most element pairs hand off to the base ReadXmlStringElement and
 * WriteXmlStringElement helpers; keywords is handled by hand because it carries an xml:lang
 * attribute. WriteCorePropertiesElement opens the root element and declares the namespaces the
 * child elements use, so it runs before any child writer.
 */
using System.Diagnostics;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class CoreProperties : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Has no trailing slash, so each element constant below inserts "/" itself; category, for
        /// example, becomes this URI followed by "/category".
        /// </summary>
        private const string Namespace = "http://schemas.openxmlformats.org/package/2006/metadata/core-properties";
        private const string _NamespacePrefix = "cp";
        /// <summary>
        /// Strict qualified name of the xml:lang attribute: the XML namespace URI, a slash, then
        /// lang. ReadKeywordsElement compares resolved attribute names against this exact string,
        /// and WriteKeywordsElement writes it as the attribute name.
        /// </summary>
        private const string XmlLangAttribute = "http://www.w3.org/XML/1998/namespace/lang";

        public const string category = Namespace + "/" + "category";
        public const string contentStatus = Namespace + "/" + "contentStatus";
        public const string coreProperties = Namespace + "/" + "coreProperties"; //3.2.5 CT_CoreProperties
        public const string keywords = Namespace + "/" + "keywords";
        public const string lastModifiedBy = Namespace + "/" + "lastModifiedBy";
        public const string revision = Namespace + "/" + "revision";
        public const string version = Namespace + "/" + "version";

        /// <summary>
        /// The private constructor makes this the only instance, and it is what
        /// WriteCorePropertiesElement passes when declaring the cp namespace.
        /// </summary>
        public static readonly CoreProperties Instance = new CoreProperties();       

        private CoreProperties()
        {            
        }

        /// <summary>
        /// Strict, Transitional and any other value all fall through to the same URI, so the
        /// element names here do not vary with conformance.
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

        /// <summary>
        /// Category and contentStatus use HonorBoth, while lastModifiedBy, revision and version use
        /// None. Each write method uses the same mode as its read counterpart, so a change to one
        /// side should be made to the other.
        /// </summary>
        public static void ReadCategoryElement(XmlPartManagerBase partManager,
                                               out string value)
        {
            ReadXmlStringElement(partManager,
                                 category,
                                 out value,
                                 XmlNamespaceDefinitionBase.PreserveSpaceMode.HonorBoth);
        }

        public static void WriteCategoryElement(XmlPartManagerBase partManager,
                                                string value)
        {
            WriteXmlStringElement(partManager,
                                  category,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.HonorBoth);
        }

        public static void ReadContentStatusElement(XmlPartManagerBase partManager,
                                                    out string value)
        {
            ReadXmlStringElement(partManager,
                                 contentStatus,
                                 out value,
                                 XmlNamespaceDefinitionBase.PreserveSpaceMode.HonorBoth);
        }

        public static void WriteContentStatusElement(XmlPartManagerBase partManager,
                                                     string value)
        {
            WriteXmlStringElement(partManager,
                                  contentStatus,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.HonorBoth);
        }

        /// <summary>
        /// Calls to this method take effect only in builds that define DEBUG, because of the
        /// Conditional attribute; it returns nothing and sets no state.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadCorePropertiesElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;

                string strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

            }
        }

        public static void WriteCorePropertiesElement(XmlPartManagerBase partManager)
        {
            // The root is opened with the cp prefix. The namespace declarations that follow are
            // written while this start tag is still open, so they attach to the root and put the
            // cp, dc, dcterms, dcmitype and xsi prefixes in scope for the child elements written
            // after it.
            partManager.XmlWriteManager.WriteStartElement(coreProperties, _NamespacePrefix);

            ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;

            partManager.XmlWriteManager.WriteNamespaceDeclaration(CoreProperties.Instance, false);
            partManager.XmlWriteManager.WriteNamespaceDeclaration(DcElements.Instance, false);
            partManager.XmlWriteManager.WriteNamespaceDeclaration(DcTerms.Instance, false);
            partManager.XmlWriteManager.WriteNamespaceDeclaration(DcDcmiType.Instance, false);
            partManager.XmlWriteManager.WriteNamespaceDeclaration(XmlSchemaInstance.Instance, false);
        }

        public static void ReadKeywordsElement(XmlPartManagerBase partManager,
                                               out string langValue,
                                               out string value)
        {
            // Stays null when the element has no xml:lang attribute, so callers must handle a
            // missing language.
            langValue = null;

            // Each attribute name is resolved to its strict form before the comparison, so the
            // match does not depend on how the name is spelled in the document.
            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;

                string strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                if (strictQualifiedName == XmlLangAttribute)
                {
                    langValue = attributeValue.Value;
                }
            }

            // The text content is read whether or not a language was found.
            value = partManager.XmlReadManager.CurrentElementValue;
        }

        public static void WriteKeywordsElement(XmlPartManagerBase partManager,
                                                string langValue,
                                                string value)
        {
            // Written by hand rather than through WriteXmlStringElement because this element also
            // carries xml:lang; the attribute has to come after the start element and before the
            // value.
            partManager.XmlWriteManager.WriteStartElement(keywords, _NamespacePrefix);

            string lang = langValue;                                    
            // LangValue is passed through unchanged with no null check; ReadKeywordsElement yields
            // null when the attribute is absent.
            partManager.XmlWriteManager.WriteAttribute(XmlLangAttribute, lang);            
            partManager.XmlWriteManager.WriteValue(value);
        }

        public static void ReadLastModifiedByElement(XmlPartManagerBase partManager,
                                                     out string value)
        {
            ReadXmlStringElement(partManager,
                                 lastModifiedBy,
                                 out value,
                                 XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        public static void WriteLastModifiedByElement(XmlPartManagerBase partManager,
                                                      string value)
        {
            WriteXmlStringElement(partManager,
                                  lastModifiedBy,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        public static void ReadRevisionElement(XmlPartManagerBase partManager,
                                               out string value)
        {
            ReadXmlStringElement(partManager,
                                 revision,
                                 out value,
                                 XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        public static void WriteRevisionElement(XmlPartManagerBase partManager,
                                                string value)
        {
            WriteXmlStringElement(partManager,
                                  revision,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        public static void ReadVersionElement(XmlPartManagerBase partManager,
                                              out string value)
        {
            ReadXmlStringElement(partManager,
                                 version,
                                 out value,
                                 XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }

        public static void WriteVersionElement(XmlPartManagerBase partManager,
                                               string value)
        {
            WriteXmlStringElement(partManager,
                                  version,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  XmlNamespaceDefinitionBase.PreserveSpaceMode.None);
        }
    }
}
