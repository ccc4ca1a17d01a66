/*
 * Supplies the dcmitype namespace URI and prefix through one shared Instance; it defines no
 * elements. CoreProperties.WriteCorePropertiesElement uses it to declare that prefix on the
 * core-properties root, and every conformance class maps to the same URI.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class DcDcmiType : XmlNamespaceDefinitionBase
    {
        private const string Namespace = "http://purl.org/dc/dcmitype/";
        private const string _NamespacePrefix = "dcmitype";

        public static readonly DcDcmiType Instance = new DcDcmiType();

        #region Constructor

        private DcDcmiType()
        {
        }

        #endregion

        #region Base class overrides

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
    }
}
