/*
 * Carries the character of a character bullet and converts it to and from XML. Read copies the
 * char attribute of the current element into an out parameter and leaves it null when the
 * attribute is absent. Write opens an element with the DML prefix and writes the attribute only
 * when a value is given, so a null value round-trips as an omitted attribute.
 */
using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextCharBullet
	{
		#region Char
		private string charField;

		public string Char
		{
			get { return this.charField; }
			set { this.charField = value; }
		}
		#endregion //Char

		#region Deserialization
		internal static void Read(Core.PartManagers.XmlPartManagerBase partManager, out string @char)
		{
			@char = null;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case Core.XmlNamespaceDefinitions.DML.Attributes.@char:
						// The value is taken verbatim with no parsing. Unrecognised attributes
						// fall through the switch and are skipped.
						@char = attr.Value; 
						break;
				}
			}
		} 
		#endregion //Deserialization

		#region Serialization
		internal static void Write(Core.PartManagers.XmlPartManagerBase partManager, string elementName, string @char)
		{
			#region Setup

			var factory = partManager.XmlWriteManager;
			// Only the start tag is written, and the element is left open for the caller to fill
			// or close.
			factory.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);

			string attrValue = null;
			string attrName = null;

			#endregion //Setup

			#region char
			if (@char != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.@char;
				attrValue = @char;
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //char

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
