/*
 * Represents having no XML namespace, as a single shared instance whose URI and prefix are both
 * empty. Writing opens an element named xml and declares the VML and Office namespaces on it.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Diagnostics = System.Diagnostics;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
	// This is a special namespace that is used for schemas that don't have 
	// any namespace specified.
	internal sealed class EmptyNamespace : XmlNamespaceDefinitionBase
	{
		/// <summary>
		/// Private constructor below makes this the only instance.
		/// </summary>
		public static readonly EmptyNamespace Instance = new EmptyNamespace();

		public const String xml = "xml";

		private EmptyNamespace() { }


		/// <summary>
		/// Empty for every conformance class, so elements under this namespace get no qualifier.
		/// </summary>
		public override String GetNamespaceUri(ST_ConformanceClass conformance)
		{
			return String.Empty;
		}

		public override String NamespacePrefix
		{
			get
			{
				return String.Empty;
			}
		}

		/// <summary>
		/// Calls are dropped from non-DEBUG builds; each attribute's qualified name is computed and
		/// discarded.
		/// </summary>
		[Diagnostics.Conditional("DEBUG")]
		public static void ReadXmlElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
				attrValue.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
		}

		public static void WriteXmlElement(XmlPartManagerBase partManager, decimal? startAngleValue = null, decimal? endAngleValue = null)
		{
			// No end element is written here, so the declarations below attach to this open
			// element.
			partManager.XmlWriteManager.WriteStartElement(EmptyNamespace.xml);

			ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;

            partManager.XmlWriteManager.WriteNamespaceDeclaration(VmlNamespace.Instance, false);

			partManager.XmlWriteManager.WriteNamespaceDeclaration(OfficeNamespace.Instance, false);
		}
	}
}
