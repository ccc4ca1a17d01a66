/*
 * Carries a single signed byte val attribute for a chart element, with static helpers that parse
 * it from the current XML element and write it back. The helpers handle the raw value; an instance
 * stores it in Val.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_RotX
	{
		#region Fields

		/// <summary>
		/// DefaultVal is 0, the same value Read leaves when the attribute is absent.
		/// </summary>
		internal const SByte DefaultVal = 0;

		private SByte valField;

		#endregion // Fields

		#region Properties

		public SByte Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		#endregion // Properties

		#region Read
		internal static void Read(XmlPartManagerBase partManager, out SByte val )
		{
			// Stays 0 when no attribute named val is found.
			val = default(SByte);

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				String str = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (str)
				{
					case "val":
						{
							// SByte.Parse with the invariant culture accepts -128 to 127; "-200"
							// or "130" throws.
							val = SByte.Parse(av.Value, CultureInfo.InvariantCulture);
						}
						break;
				}
			}
		}
		#endregion // Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, String elementName, SByte val)
		{
			// Opens the element under the c prefix and writes only val; no end-element call is
			// made here.
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");
			String value = null;
			String attrName = null;
#pragma warning disable 219
					attrName = "val";
					// Invariant formatting keeps the sign in plain form, e.g. -20 becomes "-20" in
					// every locale.
					value = val.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, value);
#pragma warning restore 219
		}
		#endregion // Write

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			return itemType.Name;
		}
		#endregion // ToString

	}
}
