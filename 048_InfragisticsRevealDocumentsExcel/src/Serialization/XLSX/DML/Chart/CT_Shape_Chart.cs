/*
 * Reads and writes a chart shape element whose single val attribute names an ST_Shape value. Read
 * turns the attribute text into the enum, and Write turns the enum back into its attribute text
 * under the named element.
 */
using System;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart {
	class CT_Shape_Chart {
		#region Constants
		internal const ST_Shape DefaultVal = ST_Shape.box;
		#endregion
		#region Fields
		private ST_Shape valField;
		public CT_Shape_Chart() {
			
		}
		#endregion
		#region Properties
		public ST_Shape Val {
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
		/// The output starts as cone, not as DefaultVal box, and stays cone when there is no val
		/// attribute; a repeated val keeps the last one.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_Shape val) {
			// initialize outputs
			val = ST_Shape.cone;



			// Loop through all the attributes
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes) {
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qualifiedNameInfo = attribute.AttributeName;
				String attributeName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);


				if (attributeName == "val") {
					// The text is converted by the shared enum-attribute parser, with cone passed
					// as its second argument.
					val = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Shape>(attribute.Value, ST_Shape.cone);
				}
			}


		}
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, String elementName, ST_Shape val) {
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			String attributeValue = null;
			String qualifiedAttributeName = null;

			qualifiedAttributeName = "val";
			// The shared helper produces the attribute text for the enum value, the reverse of the
			// parsing used in Read.
			attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Shape>(val);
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
	} //CT_Shape_Chart
} //Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
