/*
 * Reads and writes the hole-size element of a doughnut chart, whose single val attribute is an
 * unsigned byte. Read parses val from the current element's attributes, and Write emits the
 * element with that attribute in invariant culture.
 */
using System;
using System.Globalization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_HoleSize {
		#region Constants
		internal const byte DefaultVal = 10;
		#endregion
		#region Fields
		private byte valField;
		public CT_HoleSize() {
			
		}
		#endregion
		#region Properties
		public byte Val {
			get {
				return this.valField;
			}
			set {
				this.valField = value;
			}
		}
		#endregion
		#region Methods
		/// <summary>
		/// A missing val attribute leaves the output at 0, not at DefaultVal; a repeated val keeps
		/// the last one.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out byte val) {
			// initialize outputs
			val = 0;



			// Loop through all the attributes
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				String attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);


				if (attributeName == "val") {
					// Byte.Parse accepts 0 to 255, so "50" gives 50, while "300" or non-numeric
					// text throws.
					val = Byte.Parse(attribute.Value, CultureInfo.InvariantCulture);
				}
			}


		}
		/// <summary>
		/// Formats the byte with the invariant culture and writes it as the val attribute of the
		/// named element.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, String elementName, byte val) {
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			String attributeValue = null;
			String qualifiedAttributeName = null;

			qualifiedAttributeName = "val";
			attributeValue = val.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttributeName, attributeValue);


		}
		public override String ToString() {
			Type type = this.GetType();
			if (type == null) {
				return base.ToString();
			}
			else {
				return type.Name;
			}
		}
		#endregion
	} //CT_HoleSize
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
