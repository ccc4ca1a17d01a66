/*
 * Reads and writes a chart number format element with a format code string and a source-linked
 * flag. Read returns both values through out parameters, and Write emits them as attributes of a
 * "c"-prefixed element. The two properties can hold the same pair but are not used by these
 * methods. In the sample element, "General" is the format code and "1" is the source-linked flag.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_NumFmt_Chart
	/// </summary>
	/// <example>
	/// xml sample
	/// <code language="xml">
	///	&lt;c:numFmt formatCode="General" sourceLinked="1"/&gt;
	/// </code>
	/// </example>
	internal class CT_NumFmt_Chart
	{
		#region Properties

		private string formatCodeField;
		public string FormatCode
		{
			get
			{
				return this.formatCodeField;
			}
			set
			{
				this.formatCodeField = value;
			}
		}

		private bool sourceLinkedField;
		public bool SourceLinked
		{
			get
			{
				return this.sourceLinkedField;
			}
			set
			{
				this.sourceLinkedField = value;
			}
		}

		#endregion


		#region Methods

		internal static void Read(XmlPartManagerBase partManager, out string formatCode, out bool sourceLinked)
		{
			// These defaults apply when an attribute is missing: no format code and not
			// source-linked.
			formatCode = null;
			sourceLinked = false;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "formatCode":
						formatCode = av.Value;
						break;
					case "sourceLinked":
						// The on/off text is turned into a bool by ST_OnOff.ParseBool, and
						// ST_OnOff.ToString does the reverse in Write.
						sourceLinked = ST_OnOff.ParseBool(av.Value);
						break;

				}
			}
		}
		// Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, string formatCode, bool sourceLinked)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// A null format code leaves the formatCode attribute out entirely, so reading the
			// written element back gives null again.
			if (formatCode != null)
			{
				// FormatCode
				name = "formatCode";
				value = formatCode;
				partManager.XmlWriteManager.WriteAttribute(name, value);
			}

			// sourceLinked
			name = "sourceLinked";
			value = ST_OnOff.ToString(sourceLinked);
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
