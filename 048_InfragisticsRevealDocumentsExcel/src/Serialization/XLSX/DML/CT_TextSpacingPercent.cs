/*
 * Converts a percentage spacing value to and from the val attribute of a DML element. Read returns
 * the parsed integer through an out parameter, and Write opens an element and emits the value. The
 * Val property is a separate holder that these static methods never read or set.
 */
using System;
using System.Globalization;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextSpacingPercent
	{
		#region Val
		private int valField;

		public int Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
		#endregion // Val

		#region Deserialization
		internal static void Read(Core.PartManagers.XmlPartManagerBase partManager, out int val)
		{
			// Zero is returned when val is absent. A val that is present but non-integer or out of
			// range makes int.Parse throw.
			val = 0;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case Core.XmlNamespaceDefinitions.DML.Attributes.val:
						val = int.Parse(attr.Value, CultureInfo.InvariantCulture); 
						break;
				}
			}
		} 
		#endregion //Deserialization

		#region Serialization
		internal static void Write(Core.PartManagers.XmlPartManagerBase partManager, string elementName, int val)
		{
			#region Setup

			var factory = partManager.XmlWriteManager;
			factory.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);

			string attrValue = null;
			string attrName = null;

			#endregion //Setup

			#region val

			// val is always written, even when it is zero. The invariant culture keeps the format
			// independent of locale, so -1500 becomes "-1500". The element stays open for the
			// caller.
			attrName = Core.XmlNamespaceDefinitions.DML.Attributes.val;
			attrValue = val.ToString(CultureInfo.InvariantCulture);
			factory.WriteAttribute(attrName, attrValue);

			#endregion //val

		} 
		#endregion //Serialization
		#region ToString
		/// <summary>
		/// Returns a <see cref="String"/> that represents the current <see cref="Object"/>.
		/// </summary>
		/// <returns>
		/// A <see cref="String"/> that represents the current <see cref="Object"/>.
		/// </returns>
		public override string ToString()
		{
			Type t = this.GetType();
			return t == null ? base.ToString() : t.Name;
		}
		#endregion //ToString
	}
}
