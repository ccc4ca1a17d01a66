/*
 * Maps one chart-extension XML namespace to its URI for a given conformance class and supplies the
 * "cx2" prefix for it. Callers share the single Instance and call GetNamespaceUri with a
 * conformance value to get the strict or transitional URI. The internal constants give the prefix
 * and transitional URI at compile time, where no conformance value is at hand.
 */
using System.Xml.Schema;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
	internal sealed class DrawingMLChartEx2015_10_21 : XmlNamespaceDefinitionBase
	{
        #region Namespace Definitions
        
        const string NamespaceTransitional = "http://schemas.microsoft.com/office/drawing/2015/10/21/chartex";
        
        /// <summary>
        /// [ISO/IEC 29500: 2017] Strict
        /// </summary>
        const string NamespaceStrict = "http://purl.oclc.org/ooxml/drawing/2015/10/21/chartex";
        
        #endregion // Namespace Definitions
        
        #region NamespacePrefix
        
        public override string NamespacePrefix { get { return _NamespacePrefix; } }
        internal const string _NamespacePrefix = "cx2";
        /// <summary>
        /// Always the transitional URI, so code reading this constant gets the same value as
        /// GetNamespaceUri(transitional), whatever the document's conformance.
        /// </summary>
        internal const string Namespace = NamespaceTransitional;
                
        #endregion // NamespacePrefix
        
        #region SingletonInstance
        
		/// <summary>
		/// Built once when the type initializes; the private constructor makes it the only
		/// instance.
		/// </summary>
		public static readonly DrawingMLChartEx2015_10_21 Instance = new DrawingMLChartEx2015_10_21();
        
        #endregion // SingletonInstance
        
        #region CTOR
        
        private DrawingMLChartEx2015_10_21()
            : base()
        {
        }
        
        #endregion // CTOR
        
        #region GetNamespaceUri
        
        /// <summary>
        /// Only strict selects the purl.oclc.org URI; transitional and any other value fall through
        /// to the schemas.microsoft.com URI.
        /// </summary>
        public override string GetNamespaceUri(ST_ConformanceClass conformance)
        {
            switch(conformance)
            {
                case ST_ConformanceClass.transitional:
                    return NamespaceTransitional;
                    
                case ST_ConformanceClass.strict:
                    return NamespaceStrict;
                    
                default:
                    return NamespaceTransitional;
            }
        }
        
        #endregion // GetNamespaceUri
                
	}
}
