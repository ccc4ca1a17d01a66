/*
 * Supplies element names and text-element readers and writers for the Excel 2006 main namespace
 * with prefix xm, through one shared Instance. Unlike the DrawingML definition it has one URI,
 * returned for every conformance class, and f and sqref are plain string elements handled by the
 * base class helpers.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	internal sealed class Excel2006Main : XmlNamespaceDefinitionBase
	{
		#region Constants
		internal const string Namespace = "http://schemas.microsoft.com/office/excel/2006/main";
		internal const string _NamespacePrefix = "xm";

		/// <summary>
		/// Element identifiers join the URI, a slash and the local name, so sqref is Namespace
		/// followed by /sqref.
		/// </summary>
		public const string f = Namespace + "/f";
		public const string sqref = Namespace + "/sqref";
		#endregion Constants

		#region Constructor
		private Excel2006Main()
		{
		} 
		#endregion Constructor

		#region GetNamespaceUri
		/// <summary>
		/// Conformance is ignored, so strict and transitional documents both get the one URI.
		/// </summary>
		public override string GetNamespaceUri(ST_ConformanceClass conformance)
		{
			return Namespace;
		} 
		#endregion GetNamespaceUri

		#region NamespacePrefix
		public override string NamespacePrefix
		{
			get { return _NamespacePrefix; }
		} // NamespacePrefix 
		#endregion NamespacePrefix

		#region ReadFElement
		public static void ReadFElement(XmlPartManagerBase partManager, out string value)
		{
			XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, f, out value);
		} // ReadFElement 
		#endregion ReadFElement

		#region WriteFElement
		public static void WriteFElement(XmlPartManagerBase partManager, string value)
		{
			XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, f, _NamespacePrefix, value);
		} // WriteFElement 
		#endregion WriteFElement

		#region ReadSqrefElement
		/// <summary>
		/// The sqref value is returned as the unparsed element text.
		/// </summary>
		public static void ReadSqrefElement(XmlPartManagerBase partManager, out string value)
		{
			XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, sqref, out value);
		} // ReadSqrefElement 
		#endregion ReadSqrefElement

		#region WriteSqrefElement
		/// <summary>
		/// Writes value as element text under the xm prefix, the counterpart of ReadSqrefElement.
		/// </summary>
		public static void WriteSqrefElement(XmlPartManagerBase partManager, string value)
		{
			XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, sqref, _NamespacePrefix, value);
		} // WriteSqrefElement 
		#endregion WriteSqrefElement

		#region Instance
		/// <summary>
		/// Singleton instance
		/// </summary>
		public static readonly Excel2006Main Instance = new Excel2006Main(); 
		#endregion Instance
	}
}
