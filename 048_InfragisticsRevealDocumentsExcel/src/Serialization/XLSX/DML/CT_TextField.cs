/*
 * Models a DrawingML text field: its id and type attributes, plus child character properties,
 * paragraph properties and text. The static Read and Write handle only the two attributes, passing
 * them through out parameters and arguments. The child elements arrive through SetProperty as
 * separately built objects, keyed by property id. The instance only holds data, so callers copy
 * Read's outputs into Id and Type themselves.
 */
using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextField : Core.ISupportSetProperty
	{
		#region RPr
		private CT_TextCharacterProperties_DML rPrField;

		public CT_TextCharacterProperties_DML RPr
		{
			get { return this.rPrField; }
			set { this.rPrField = value; }
		}
		#endregion //RPr
		#region PPr
		private CT_TextParagraphProperties_DML pPrField;

		public CT_TextParagraphProperties_DML PPr
		{
			get { return this.pPrField; }
			set { this.pPrField = value; }
		}
		#endregion //PPr
		#region T
		private string tField;

		public string T
		{
			get { return this.tField; }
			set { this.tField = value; }
		}
		#endregion //T
		#region Id
		private string idField;

		public string Id
		{
			get { return this.idField; }
			set { this.idField = value; }
		}
		#endregion //Id
		#region Type
		private string typeField;

		public string Type
		{
			get { return this.typeField; }
			set { this.typeField = value; }
		}
		#endregion //Type

		#region Deserialization
		internal static void Read(Core.PartManagers.XmlPartManagerBase partManager, out string id, out string type)
		{
			// Both outputs start null and stay null for any attribute that is absent. Values are
			// copied verbatim with no parsing, and unrecognised attributes are skipped.
			id = null;
			type = null;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attrName = attr.AttributeName;
				switch (attrName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case Core.XmlNamespaceDefinitions.DML.Attributes.id:
						id = attr.Value; 
						break;
					case Core.XmlNamespaceDefinitions.DML.Attributes.type:
						type = attr.Value; 
						break;
				}
			}
		} 
		#endregion //Deserialization

		#region Serialization
		/// <summary>
		/// The parameter order is type then id, the reverse of Read's outputs. Both are strings, so
		/// swapped arguments still compile.
		/// </summary>
		internal static void Write(Core.PartManagers.XmlPartManagerBase partManager, string elementName, string type, string id)
		{
			#region Setup

			var factory = partManager.XmlWriteManager;
			factory.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);

			string attrValue = null;
			string attrName = null;

			#endregion //Setup

			#region type
			// Each attribute is emitted only when it is non-null, type before id. The start tag is
			// left open for the caller.
			if (type != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.type;
				attrValue = type;
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //type
			#region id
			if (id != null)
			{
				attrName = Core.XmlNamespaceDefinitions.DML.Attributes.id;
				attrValue = id;
				factory.WriteAttribute(attrName, attrValue);
			}
			#endregion //id

		} 
		#endregion //Serialization

		#region  Item Property XmlSerializer Helpers

		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			// Unknown ids are ignored. A value that is not of the expected type is stored as null
			// by the as cast.
			switch (propId)
			{
				case Core.ElementPropertyIds.CT_TextField_rPr:
					this.RPr = value as CT_TextCharacterProperties_DML;
					break;
				case Core.ElementPropertyIds.CT_TextField_pPr:
					this.PPr = value as CT_TextParagraphProperties_DML;
					break;
				case Core.ElementPropertyIds.CT_TextField_t:
					this.T = value as string;
					break;
			}
		}
		#endregion  Item Property XmlSerializer Helpers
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
