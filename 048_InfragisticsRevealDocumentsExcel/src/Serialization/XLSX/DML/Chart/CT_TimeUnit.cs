/*
 * Converts a chart element's enumerated "val" attribute to and from ST_TimeUnit. Read scans the
 * current element's attributes and returns the value through an out parameter. Write opens a
 * "c"-prefixed element and writes the enum's attribute string. DefaultVal names days, which is
 * also the value Read starts from and passes to the parser.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_TimeUnit
	/// </summary>
	internal class CT_TimeUnit
	{

        #region Constants

        internal const ST_TimeUnit DefaultVal = ST_TimeUnit.days;

        #endregion Constants
		
		#region Properties

		private ST_TimeUnit valField;
		public ST_TimeUnit Val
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

		internal static void Read(XmlPartManagerBase partManager, out ST_TimeUnit val)
		{
			// A missing "val" attribute reads as days, the same as DefaultVal.
			val = ST_TimeUnit.days;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						// If "val" occurs more than once, the last occurrence overwrites the
						// earlier ones.
						val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TimeUnit>(av.Value, ST_TimeUnit.days);
						break;

				}
			}

		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TimeUnit val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(name, value);
		}
		#endregion


		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}

}
