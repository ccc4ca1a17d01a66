/*
 * Reads and writes the attributes of an auto-numbered bullet element: the numbering scheme and an
 * optional start number. Read scans the current element's attributes through the part manager and
 * returns the values through out parameters. Write opens an element with the DML prefix and emits
 * the attributes. Neither method touches an instance, so the caller copies values into Type and
 * StartAt.
 */
using System;
using System.Globalization;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextAutonumberBullet
	{
		/// <summary>
		/// Start number used when none is given. Read does not substitute it and leaves startAt
		/// null instead.
		/// </summary>
		internal const int DefaultStartAt = 1;

		#region Type
		private ST_TextAutonumberScheme typeField;

		public ST_TextAutonumberScheme Type
		{
			get { return this.typeField; }
			set { this.typeField = value; }
		}
		#endregion //Type

		#region StartAt
		private int? startAtField;

		public int? StartAt
		{
			get { return this.startAtField; }
			set { this.startAtField = value; }
		}
		#endregion //StartAt

		#region Deserialization
		internal static void Read(Core.PartManagers.XmlPartManagerBase partManager, out ST_TextAutonumberScheme type, out int? startAt)
		{
			// These defaults stand when an attribute is absent. The scheme also falls back to
			// alphaLcParenBoth when the type text does not parse.
			type = ST_TextAutonumberScheme.alphaLcParenBoth;
			startAt = null;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case Core.XmlNamespaceDefinitions.DML.Attributes.type:
						type = Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextAutonumberScheme>(attr.Value, ST_TextAutonumberScheme.alphaLcParenBoth); 
						break;
					case Core.XmlNamespaceDefinitions.DML.Attributes.startAt:
						// int.Parse with the invariant culture throws on text such as "1.5" or
						// "99999999999", so a malformed start number aborts the read.
						startAt = int.Parse(attr.Value, CultureInfo.InvariantCulture); 
						break;
				}
			}
		} 
		#endregion //Deserialization

		#region Serialization
		/// <summary>
		/// The parameter order is startAt then type, the reverse of Read's outputs.
		/// </summary>
		internal static void Write(Core.PartManagers.XmlPartManagerBase partManager, string elementName, int? startAt, ST_TextAutonumberScheme type)
		{
			#region Setup

			var factory = partManager.XmlWriteManager;
			// Only the start tag and attributes are written here and no end element follows, so
			// the caller must close the element.
			factory.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);

			string attrValue = null;
			string attrName = null;

			#endregion //Setup

			#region startAt
			// startAt is written only when present, so 3 gives startAt="3". The type attribute
			// after it is always written.
			if (startAt != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.startAt;
				attrValue = startAt.Value.ToString(CultureInfo.InvariantCulture);
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //startAt
			#region type
			attrName = Core.XmlNamespaceDefinitions.DML.Attributes.type;
			attrValue = Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(type);
			factory.WriteAttribute(attrName, attrValue);
			#endregion //type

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
