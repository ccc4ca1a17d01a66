/*
 * Converts a tab stop's position and alignment to and from DML attributes, and both are optional.
 * Read fills nullable out parameters from the current element's attributes. Write opens an element
 * and emits whichever values are present. The Pos and Algn properties hold the same values but are
 * not used by these static methods.
 */
using System;
using System.Globalization;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextTabStop
	{
		#region Pos
		private int? posField;

		public int? Pos
		{
			get { return this.posField; }
			set { this.posField = value; }
		}
		#endregion //Pos
		#region Algn
		private ST_TextTabAlignType? algnField;

		public ST_TextTabAlignType? Algn
		{
			get { return this.algnField; }
			set { this.algnField = value; }
		}
		#endregion //Algn

		#region Deserialization
		internal static void Read(Core.PartManagers.XmlPartManagerBase partManager, out int? pos, out ST_TextTabAlignType? algn)
		{
			// Null means the attribute was absent, which lets Write omit it on a round trip
			// instead of making up a default.
			pos = null;
			algn = null;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case Core.XmlNamespaceDefinitions.DML.Attributes.pos:
						// Non-integer or out-of-range text makes int.Parse throw and ends the
						// read.
						pos = int.Parse(attr.Value, CultureInfo.InvariantCulture); 
						break;
					case Core.XmlNamespaceDefinitions.DML.Attributes.algn:
						// An unparseable alignment string falls back to l. So algn is non-null
						// whenever the attribute exists, even when its text is unrecognised.
						algn = Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextTabAlignType>(attr.Value, ST_TextTabAlignType.l); 
						break;
				}
			}
		} 
		#endregion //Deserialization

		#region Serialization
		/// <summary>
		/// Both values default to null, so a call with only an element name writes a bare start
		/// tag. algn is emitted before pos, and pos 1200 gives pos="1200".
		/// </summary>
		internal static void Write(Core.PartManagers.XmlPartManagerBase partManager, string elementName, ST_TextTabAlignType? algn = null, int? pos = null)
		{
			#region Setup

			var factory = partManager.XmlWriteManager;
			factory.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);

			string attrValue = null;
			string attrName = null;

			#endregion //Setup

			#region algn
			if (algn != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.algn;
				attrValue = Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(algn.Value);
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //algn
			#region pos
			if (pos != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.pos;
				attrValue = pos.Value.ToString(CultureInfo.InvariantCulture);
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //pos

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
