/*
 * Reads and writes a chart element with an unsigned 16-bit "val" attribute, as in the sample
 * tick-label and tick-mark skip elements. Read returns the number through an out parameter. Write
 * formats it with the invariant culture onto a "c"-prefixed element.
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
	/// CT_Skip
	/// </summary>
	/// <example>
	/// xml sample
	/// <code language="xml">
	///	&lt;c:tickLblSkip val="2"/&gt;
	///	&lt;c:tickMarkSkip val="1"/&gt;
	/// </code>
	/// </example>
	internal class CT_Skip
	{

		#region Properties

		private ushort valField;
		public ushort Val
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

		internal static void Read(XmlPartManagerBase partManager, out ushort val)
		{
			// A missing "val" attribute reads as 0.
			val = 0; // by default

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "val":
						// ushort.Parse accepts only 0 to 65535: "2" gives 2, while "70000" or "-1"
						// throws OverflowException and non-numeric text throws FormatException.
						val = ushort.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;

				}
			}
		}

		// write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ushort val)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// val
			name = "val";
			// Invariant formatting writes plain digits, so 2 becomes "2" whatever the current
			// culture.
			value = val.ToString(System.Globalization.CultureInfo.InvariantCulture);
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
