/*
 * Holds a color position given as a percentage in Val, stored as a double. Read and Write mirror
 * each other. Read takes the val attribute of the current element into an out parameter. Write
 * opens the element and emits val with the invariant culture and the round-trip "R" format.
 * Neither method checks the range, so any number present is carried through.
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
	#region CT_PercentageColorPosition Class

	///<summary>
	///Class to represent CT_PercentageColorPosition complex type.
	///</summary>
	internal class CT_PercentageColorPosition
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
		/// A missing val leaves 0, and text that is not a number makes double.Parse throw, which
		/// ends the read.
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
		/// Under the invariant culture the decimal separator is a point, so 12.5 is written as
		/// val="12.5" on any machine.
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

	#endregion // CT_PercentageColorPosition Class
}
