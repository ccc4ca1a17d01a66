/*
 * Reads and writes the first-slice-angle element of a chart, whose single val attribute is an
 * unsigned 16-bit number. Read scans the current element's attributes for val, and Write emits the
 * element with val in invariant culture.
 */
using System;
using System.Globalization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_FirstSliceAng {
		#region Constants
		internal const ushort DefaultVal = 0;
		#endregion
		#region Fields
		private ushort valField;
		public CT_FirstSliceAng() {
			
		}
		#endregion
		#region Properties
		public ushort Val {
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
		/// If no attribute has the strict name val, the output stays 0. If val appears more than
		/// once, the last one wins.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ushort val) {
			// initialize outputs
			val = 0;



			// Loop through all the attributes
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				String attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);


				if (attributeName == "val") {
					// UInt16.Parse throws on non-numeric text and on values above 65535, such as
					// "70000".
					val = UInt16.Parse(attribute.Value, CultureInfo.InvariantCulture);
				}
			}


		}
		/// <summary>
		/// The value is formatted with the invariant culture, so 90 is written as "90" whatever the
		/// current locale is.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, String elementName, ushort val) {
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
	} //CT_FirstSliceAng
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
