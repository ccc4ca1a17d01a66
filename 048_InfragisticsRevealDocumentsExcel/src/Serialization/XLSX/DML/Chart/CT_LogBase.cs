/*
 * Reads and writes a chart element whose "val" attribute is a double. The text is parsed and
 * formatted with the invariant culture, so the XML form does not depend on the thread's culture
 * settings.
 */
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_LogBase
	/// </summary>
	internal class CT_LogBase
	{

		#region Properties

		private double valField;
		public double Val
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

		internal static void Read(XmlPartManagerBase partManager, out double val)
		{
			// With no "val" attribute the result stays 0.
			val = 0;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						// Invariant parsing reads "2.5" as 2.5 even under a culture that uses a
						// comma as the decimal separator. Text that is not a number makes
						// double.Parse throw FormatException.
						val = double.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;

				}
			}


		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, double val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
			// The "R" round-trip format gives a string that parses back to the same double, so a
			// value read by Read and written again keeps every bit.
			value = val.ToString("R", System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, value);
		}



		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}


		#endregion

	}

}
