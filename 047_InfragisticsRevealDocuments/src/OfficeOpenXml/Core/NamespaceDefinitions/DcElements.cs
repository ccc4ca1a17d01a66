/*
 * Reads and writes the Dublin Core elements of the core-properties part (creator, description,
 * subject and title). It also supplies the dc namespace URI and prefix through one shared
 * Instance. Each element name is a strict qualified name, the namespace URI joined with the local
 * name. Each read or write passes that name to the base ReadXmlStringElement or
 * WriteXmlStringElement helper. The dc prefix is declared on the core-properties root by
 * CoreProperties.WriteCorePropertiesElement, so these writers produce elements meant to sit inside
 * that root.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class DcElements : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Already ends with a slash, so the constants below append the local name directly. Title,
        /// for example, becomes this URI followed by "title", the same shape the cp constants build
        /// with an explicit "/".
        /// </summary>
        private const string Namespace = "http://purl.org/dc/elements/1.1/";
        private const string _NamespacePrefix = "dc";

        public static readonly DcElements Instance = new DcElements();

        public const string creator = Namespace + "creator";
        public const string description = Namespace + "description";
        public const string subject = Namespace + "subject";
        public const string title = Namespace + "title";
        
        #region Constructor

        private DcElements()
        {
        }

        #endregion


        #region Base class overrides
        
        /// <summary>
        /// Strict, Transitional and any other value all yield the same URI.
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
        /// Creator is the only element here read and written with PreserveSpaceMode.None;
        /// description, subject and title use HonorBoth. Each write uses the same mode as its read.
        /// </summary>
        public static void ReadCreatorElement(XmlPartManagerBase partManager,
                                              out string value)
        {
            ReadXmlStringElement(partManager,
                                 creator,
                                 out value,
                                 PreserveSpaceMode.None);
        }

        public static void WriteCreatorElement(XmlPartManagerBase partManager,
                                               string value)
        {
            // Names the prefix through the full type path; it is the same constant the other
            // writers pass as _NamespacePrefix.
            WriteXmlStringElement(partManager,
                                  creator,
                                  NamespaceDefinitions.DcElements._NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.None);
        }

        public static void ReadDescriptionElement(XmlPartManagerBase partManager,
                                                  out string value)
        {
            ReadXmlStringElement(partManager,
                                 description,
                                 out value,
                                 PreserveSpaceMode.HonorBoth);
        }

        public static void WriteDescriptionElement(XmlPartManagerBase partManager,
                                                   string value)
        {
            WriteXmlStringElement(partManager,
                                  description,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.HonorBoth);
        }

        public static void ReadSubjectElement(XmlPartManagerBase partManager,
                                              out string value)
        {
            ReadXmlStringElement(partManager,
                                 subject,
                                 out value,
                                 PreserveSpaceMode.HonorBoth);
        }

        public static void WriteSubjectElement(XmlPartManagerBase partManager,
                                               string value)
        {
            WriteXmlStringElement(partManager,
                                  subject,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.HonorBoth);
        }

        public static void ReadTitleElement(XmlPartManagerBase partManager,
                                            out string value)
        {
            ReadXmlStringElement(partManager,
                                 title,
                                 out value,
                                 PreserveSpaceMode.HonorBoth);
        }

        public static void WriteTitleElement(XmlPartManagerBase partManager,
                                             string value)
        {
            WriteXmlStringElement(partManager,
                                  title,
                                  _NamespacePrefix,
                                  value,
                                  null,
                                  PreserveSpaceMode.HonorBoth);
        }
    }
}
