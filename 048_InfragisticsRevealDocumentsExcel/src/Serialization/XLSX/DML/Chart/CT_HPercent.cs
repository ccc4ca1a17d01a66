/*
 * Carries a single unsigned 16-bit val attribute for a chart element, with static helpers to read
 * it from the current XML element and write it out. The helpers pass the bare number; an instance
 * just keeps it in Val.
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
	internal class CT_HPercent
	{
		#region Fields

		/// <summary>
		/// DefaultVal is 100; Read below does not fall back to it.
		/// </summary>
		internal const UInt16 DefaultVal = 100;

		private UInt16 valField;

		#endregion // Fields

		#region Properties

		public UInt16 Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		#endregion // Properties

		#region Read
		internal static void Read(XmlPartManagerBase partManager, out UInt16 val )
		{
			// Left at 0 when no attribute named val is present.
			val = default(UInt16);

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				String str = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (str)
				{
					case "val":
						{
							// UInt16.Parse with the invariant culture throws on non-numeric text
							// or on values outside 0 to 65535, e.g. "-5" or "70000".
							val = UInt16.Parse(av.Value, CultureInfo.InvariantCulture);
						}
						break;
				}
			}
		}
		#endregion // Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, String elementName, UInt16 val)
		{
			// Starts the element under the c prefix and adds only the val attribute; this method
			// issues no end-element call.
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");
			String value = null;
			String attrName = null;
#pragma warning disable 219
					attrName = "val";
					// Culture-independent text, so 80 is written as "80" regardless of locale.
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
