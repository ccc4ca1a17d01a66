/*
 * Reads and writes the overlap element of a bar chart, whose single val attribute is a signed
 * byte. Read parses val from the current element's attributes, and Write emits the element with
 * that attribute in invariant culture.
 */
using System;
using System.Globalization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_Overlap {
		#region Constants
		internal const sbyte DefaultVal = 0;
		#endregion
		#region Fields
		private sbyte valField;
		public CT_Overlap() {
			
		}
		#endregion
		#region Properties
		public sbyte Val {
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
		/// A missing val attribute leaves the output at 0; if val appears more than once, the last
		/// value is kept.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out sbyte val) {
			// initialize outputs
			val = 0;



			// Loop through all the attributes
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				String attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);


				if (attributeName == "val") {
					// SByte.Parse accepts -128 to 127, so "-40" gives -40, while "150" or
					// non-numeric text throws.
					val = SByte.Parse(attribute.Value, CultureInfo.InvariantCulture);
				}
			}


		}
		/// <summary>
		/// Formats the signed value with the invariant culture, so -40 is written as "-40", as the
		/// val attribute of the named element.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, String elementName, sbyte val) {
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
	} //CT_Overlap
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
