/*
 * Holds a color position given as a plain number in Val. Read parses the val attribute of the
 * current element, and Write emits it in round-trip form. Both use the invariant culture, so the
 * value survives a save and reload whatever the machine's regional settings.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_NumberColorPosition Class

	///<summary>
	///Class to represent CT_NumberColorPosition complex type.
	///</summary>
	internal class CT_NumberColorPosition
	{
		#region Private Members

		private double valField;

		#endregion // Private Members

		#region Public Methods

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
		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// val defaults to 0 when the attribute is absent. Text that double.Parse cannot read, such
		/// as "abc", throws instead of being skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out double val)
		{
			val = default(double);
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "val":
						val = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
	
		/// <summary>
		/// The "R" format keeps enough digits to parse back to the same double. For example, 0.1 is
		/// written as val="0.1", and 1/3 keeps all of its significant digits.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, double val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string value = null;
			string valueName = null;
			valueName = "val";
			value = val.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(valueName, value);
		}
		#endregion Methods

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_NumberColorPosition Class
}
