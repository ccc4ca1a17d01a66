/*
 * Converts a chart element's enumerated "val" attribute to and from ST_TickMark. Read walks the
 * current element's attributes and returns the value through an out parameter. Write opens a
 * "c"-prefixed element and emits the enum's attribute string. DefaultVal names the cross value,
 * and Read also starts from that value.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_TickMark
	/// </summary>
	internal class CT_TickMark
	{
        #region Constants
 
        /// <summary>
        /// Read passes this constant to the enum parser as its default.
        /// </summary>
        internal const ST_TickMark DefaultVal = ST_TickMark.cross;

        #endregion // Constants


		#region Properties

		private ST_TickMark valField;
		public ST_TickMark Val
		{
			get
			{
				return this.valField;
			}
			set
			{
				this.valField = value;
			}
		}

		#endregion


		#region Methods

		internal static void Read(XmlPartManagerBase partManager, out ST_TickMark val)
		{
			// This literal is the same value as DefaultVal, so a missing attribute and a parser
			// default both end at cross.
			val = ST_TickMark.cross;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName( partManager.DocumentManager);
				switch (name)
				{
					case "val":
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TickMark>( av.Value, CT_TickMark.DefaultVal );
						break;

				}
			}


		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TickMark val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
			// The value goes through the enum's attribute string, which is the form Read's parser
			// consumes.
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute( name, value );
		}


		#endregion


		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}
}
