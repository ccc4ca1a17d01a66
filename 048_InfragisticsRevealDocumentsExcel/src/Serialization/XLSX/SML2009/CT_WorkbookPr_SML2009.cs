/*
 * Reads and writes three workbook-level properties: the default image DPI, whether image edit data
 * is discarded, and an accuracy version. Read returns plain values through out parameters,
 * starting each at a fixed value and overwriting it when the matching attribute is present. Write
 * opens the named element and always emits all three attributes, in alphabetical order, so the
 * written element has the same shape whatever the values. The instance properties mirror these
 * values, but neither static method uses them.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_WorkbookPr_SML2009 class

	internal class CT_WorkbookPr_SML2009
	{
		#region Constants

		/// <summary>
		/// Read starts discardImageEditData and accuracyVersion from the first two of these
		/// constants.
		/// </summary>
		internal const uint DefaultAccuracyVersion = 0;
		internal const bool DefaultDiscardImageEditData = false;
		internal const uint DefaultDefaultImageDpi = 220;

		#endregion // Constants	
    
		#region Member Variables

		private uint defaultImageDpiField;
		private bool discardImageEditDataField;
		private uint accuracyVersionField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public uint DefaultImageDpi
		{
			get { return this.defaultImageDpiField; }
			set { this.defaultImageDpiField = value; }
		}

		public bool DiscardImageEditData
		{
			get { return this.discardImageEditDataField; }
			set { this.discardImageEditDataField = value; }
		}

		public uint AccuracyVersion
		{
			get { return this.accuracyVersionField; }
			set { this.accuracyVersionField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out uint defaultImageDpi, out bool discardImageEditData, out uint accuracyVersion)
		{
			// With no defaultImageDpi attribute this output stays 0. The other two outputs keep
			// their starting values, false and 0, when their attributes are missing.
			defaultImageDpi = 0;
			discardImageEditData = DefaultDiscardImageEditData;
			accuracyVersion = DefaultAccuracyVersion;

			foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = attribute.AttributeName;    
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					// uint.Parse with the invariant culture accepts digits such as "220". A
					// negative, non-numeric or too-large value (over 4294967295) throws and ends
					// the read.
					case "defaultImageDpi":
						// #default Value - defaultImageDpi
						// #xsd:unsignedInt
						defaultImageDpi = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					case "discardImageEditData":
						// #default False
						// #xsd:boolean
						discardImageEditData = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "accuracyVersion":
						// #default Value - accuracyVersion
						// #xsd:unsignedInt
						accuracyVersion = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}

		#endregion // Read

		#region Write

		/// <summary>
		/// No argument is optional and none is skipped, so a value equal to its default is still
		/// written; for example, accuracyVersion 0 becomes accuracyVersion="0". Only the start tag
		/// is written; this method does not end the element.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint accuracyVersion, uint defaultImageDpi, bool discardImageEditData)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);

			string attributeValueAsString = null;
			string attributeName = null;

			// #default Value - accuracyVersion
			// #xsd:unsignedInt
			attributeName = "accuracyVersion";
			attributeValueAsString = accuracyVersion.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);

			// #default Value - defaultImageDpi
			// #xsd:unsignedInt
			attributeName = "defaultImageDpi";
			attributeValueAsString = defaultImageDpi.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);

			// #default False
			// #xsd:boolean
			attributeName = "discardImageEditData";
			attributeValueAsString = ST_OnOff.ToString(discardImageEditData);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
		}

		#endregion // Write

		#endregion Internal Methods

		#endregion Methods
	}

	#endregion CT_WorkbookPr_SML2009 class
}
