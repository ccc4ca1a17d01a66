/*
 * Holds one chart-style reference: an unsigned index, an optional modifier list, an optional style
 * color and a color-choice group. The static Read and Write handle only the element's two
 * attributes, idx and mods. Read returns them as out values, so the caller stores them. Write
 * takes them back as arguments and opens the element with the "cs" prefix. Child elements arrive
 * through SetProperty: styleClr is stored here, and any other id goes to the color group if that
 * group claims it.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
	internal class CT_StyleReference : ISupportSetProperty
	{
		// Fields 
		// --------------------------------------------------------------
		private CT_StyleColor styleClrField;
		private uint idxField;
		private ST_StyleReferenceModifierList modsField;
		/// <summary>
		/// Created on first read of Group and never reset, so Group never returns null.
		/// </summary>
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.EG_ColorChoice_DML _group;

		// Constructor
		// --------------------------------------------------------------
		public CT_StyleReference()
		{

		}

		// Properties
		// --------------------------------------------------------------
		public CT_StyleColor StyleClr
		{
			get
			{
	      return this.styleClrField;
			}

			set
			{
	      this.styleClrField = value;
			}
		}

		public uint Idx
		{
			get
			{
				return this.idxField;
			}

			set
			{
				this.idxField = value;
			}
		}

		public ST_StyleReferenceModifierList Mods
		{
			get
			{
				return this.modsField;
			}

			set
			{
				this.modsField = value;
			}
		}

		public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.EG_ColorChoice_DML Group
		{
			get
			{
				// Lazy creation: reading Group, even from SetProperty's fallback, allocates the
				// group.
				if (_group == null)
				{
					_group = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.EG_ColorChoice_DML();
				}

				return _group;
			}
		}

		// Methods
		// ---------------------------------------------------------------
		internal static void Read(XmlPartManagerBase partManager, out uint idx, out ST_StyleReferenceModifierList mods)
		{
			// Defaults when an attribute is absent: idx becomes 0 and mods stays null.
			idx = 0;
			mods = null;

			foreach (var attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = attr.AttributeName;

				// Matching uses the strict qualified name. Attributes other than idx and mods are
				// skipped without error.
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "idx":
						// Invariant-culture parse: "3" gives 3. A negative value such as "-1", or
						// a value above uint.MaxValue, throws instead of being clamped.
						idx = uint.Parse(attr.Value, CultureInfo.InvariantCulture);
						break;

					case "mods":
						mods = ST_StyleReferenceModifierList.Parse(attr.Value);
						break;
				}
			}
		}
		internal static void Write(XmlPartManagerBase partManager, string elementName,
			ST_StyleReferenceModifierList mods,
			uint idx)
		{
			// Only the start tag and attributes are written here. The caller writes any children
			// and closes the element.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cs");

			string attrValue = null, attrName = null;

			// A null modifier list means the attribute is left out entirely.
			if (mods != null)
			{
				attrName = "mods";
				attrValue = mods.ToXLSX();

				partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			}

			// idx is written on every call, including when it is 0. For example, idx 2 with null
			// mods writes only idx="2".
			attrName = "idx";
			attrValue = idx.ToString(CultureInfo.InvariantCulture);

			partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
		}

		public void SetProperty(
			ElementPropertyIds propId,
			object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.styleClr:
					// With as, a value of any other type stores null and clears StyleClr.
					this.StyleClr = value as CT_StyleColor;
					break;

				default:
					// Ids the color group does not report through HasProperty are dropped
					// silently.
					if (this.Group.HasProperty(propId)) { this.Group.SetProperty(propId, value); break; };
					break;
			}
		}

		public override string ToString()
		{
			Type type = this.GetType();

			// GetType never returns null here, so this always yields the type's short name.
			return type != null ? type.Name : base.ToString();
		}
	}
}
