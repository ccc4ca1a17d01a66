namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class Drawing2010Main : XmlNamespaceDefinitionBase
    {
        /// <summary>
        /// Provides only the a14 prefix and URI; it defines no element names.
        /// </summary>
        private const string Namespace = ("http://schemas.microsoft.com/office/drawing/2010/main");
        private const string _NamespacePrefix = "a14";

        public static readonly Drawing2010Main Instance = new Drawing2010Main(); 
        
        private Drawing2010Main ()
        {            
        }

        #region Base Class Overrides

        /// <summary>
        /// Gets the namespace uri for the specified conformance class.
        /// </summary>
        /// <param name="conformance">The conformance level.</param>
        /// <returns>The namespace.</returns>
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

        /// <summary>
        /// Gets the active namespace prefix.
        /// </summary>
        public override string NamespacePrefix
        {
            get { return _NamespacePrefix; }
        }

        #endregion
    }
}
