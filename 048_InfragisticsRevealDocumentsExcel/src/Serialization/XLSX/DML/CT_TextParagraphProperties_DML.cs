/*
 * Maps a DrawingML paragraph-properties element to and from objects. Read parses only the
 * attributes of the current element into nullable values and builds an instance with them. Child
 * objects such as spacing, tab stops, default run properties, extensions and the four bullet
 * groups are attached afterwards through SetProperty. Save first calls Write to open the element
 * and emit its attributes, then writes the children and closes the element. Write therefore has to
 * run before any child is written, because attributes cannot follow child content.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextParagraphProperties_DML : CT_TextParagraphProperties, ISupportSetProperty
	{
		/// <summary>
		/// The four bullet groups are created lazily through Group1 to Group4. SetProperty and Save
		/// only reach them through those properties.
		/// </summary>
		EG_TextBulletColor _group1;

		EG_TextBulletSize _group2;

		EG_TextBulletTypeface _group3;

		EG_TextBullet _group4;


		#region CT_TextParagraphProperties_DML()

		public CT_TextParagraphProperties_DML()
			: base()
			{ }
		#endregion //CT_TextParagraphProperties_DML

		#region Public properties
		public CT_TextSpacing LnSpc { get; set; }

		public CT_TextSpacing SpcBef { get; set; }

		public CT_TextSpacing SpcAft { get; set; }

		public List<CT_TextTabStop> TabLst { get; set; }

		/// <summary>
		/// Reading any of these properties creates its group when it is missing. Because of this,
		/// Save and SetProperty always find an instance.
		/// </summary>
		public EG_TextBulletColor Group1 { get { return _group1 ?? ( _group1 = new EG_TextBulletColor()); } }

		public EG_TextBulletSize Group2 { get { return _group2 ?? (_group2 = new EG_TextBulletSize()); } }

		public EG_TextBulletTypeface Group3 { get { return _group3 ?? (_group3 = new EG_TextBulletTypeface()); } }

		public EG_TextBullet Group4 { get { return _group4 ?? (_group4 = new EG_TextBullet()); } }

		public CT_OfficeArtExtensionList ExtLst { get; set; }
		#endregion // Public properties

		#region Static methods
		/// <summary>
		/// Builds an instance from the attributes of the element the reader is positioned on. Child
		/// elements are not consumed here.
		/// </summary>
		internal static CT_TextParagraphProperties_DML Read( XmlPartManagerBase partManager )
		{
			Nullable<int> marL, marR, lvl, indent;
			Nullable<ST_TextAlignType> algn = null;
			Nullable<ST_Coordinate32> defTabSz = null;
			Nullable<bool> rtl, eaLnBrk;
			Nullable<ST_TextFontAlignType> fontAlgn = null;
			Nullable<bool> latinLnBrk, hangingPunct;

			Read( partManager, out marL, out marR, out lvl, out indent, out algn, out defTabSz, out rtl, out eaLnBrk, out fontAlgn, out latinLnBrk, out hangingPunct );

			// Integer attributes are cast to their typed wrappers, and a missing attribute stays
			// null. For example, marL="457200" is parsed to 457200, stored as
			// (ST_TextMargin)457200, and cast back to 457200 by Save.
			return new CT_TextParagraphProperties_DML()
			{
				Algn = algn,
				DefTabSz = defTabSz,
				EaLnBrk = eaLnBrk,
				FontAlgn = fontAlgn,
				HangingPunct = hangingPunct,
				Indent = indent == null ? (Nullable<ST_TextIndent>)null : (ST_TextIndent)indent.GetValueOrDefault(),
				LatinLnBrk = latinLnBrk,
				Lvl = lvl == null ? (Nullable<ST_TextIndentLevelType>)null : (ST_TextIndentLevelType)lvl.GetValueOrDefault(),
				MarL = marL == null ? (Nullable<ST_TextMargin>)null : (ST_TextMargin)marL.GetValueOrDefault(),
				MarR = marR == null ? (Nullable<ST_TextMargin>)null : (ST_TextMargin)marR.GetValueOrDefault(),
				Rtl = rtl,
			};
		}

		/// <summary>
		/// Every out parameter ends up null unless its attribute is present on the element.
		/// </summary>
		private static void Read(XmlPartManagerBase partManager, out Nullable<int> marL, out Nullable<int> marR, out Nullable<int> lvl, out Nullable<int> indent, out Nullable<ST_TextAlignType> algn, out Nullable<ST_Coordinate32> defTabSz, out Nullable<bool> rtl, out Nullable<bool> eaLnBrk, out Nullable<ST_TextFontAlignType> fontAlgn, out Nullable<bool> latinLnBrk, out Nullable<bool> hangingPunct)
		{
			marL = null; marR = null; lvl = null; indent = null; algn = null; defTabSz = null; rtl = null; eaLnBrk = null; fontAlgn = null; latinLnBrk = null; hangingPunct = null;

			// Attribute names not listed in the switch are skipped. If a name repeats, the last
			// occurrence wins.
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qName = attributeValue.AttributeName;
				// The switch matches the name produced by GetStrictQualifiedName for the current
				// document manager, not the raw attribute name.
				switch (qName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "marL":
						// Parsing uses the invariant culture, so "-12" and "457200" read the same
						// under any locale. Text that is not an integer makes Int32.Parse throw,
						// which stops the whole read.
						marL = Int32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case "marR":
						marR = Int32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case "lvl":
						lvl = Int32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case "indent":
						indent = Int32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case "algn":
						algn = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextAlignType>(attributeValue.Value, default(ST_TextAlignType));
						break;
					case "defTabSz":
						defTabSz = ST_Coordinate32.Parse(attributeValue.Value);
						break;
					case "rtl":
						rtl = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "eaLnBrk":
						eaLnBrk = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "fontAlgn":
						fontAlgn = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextFontAlignType>(attributeValue.Value, default(ST_TextFontAlignType));
						break;
					case "latinLnBrk":
						latinLnBrk = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case "hangingPunct":
						hangingPunct = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Opens the element with the "a" prefix and writes one attribute for each argument that
		/// has a value. It does not close the element; the caller must write any children and then
		/// call WriteEndElement.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<ST_TextAlignType> algn = null, Nullable<ST_Coordinate32> defTabSz = null, Nullable<bool> eaLnBrk = null, Nullable<ST_TextFontAlignType> fontAlgn = null, Nullable<bool> hangingPunct = null, Nullable<int> indent = null, Nullable<bool> latinLnBrk = null, Nullable<int> lvl = null, Nullable<int> marL = null, Nullable<int> marR = null, Nullable<bool> rtl = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attribute = null;

			// Attributes are emitted in alphabetical order of their names, and a null argument
			// produces no attribute at all.
			if (algn.HasValue)
			{
				attribute = "algn";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextAlignType>(algn.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (defTabSz.HasValue)
			{
				attribute = "defTabSz";
				value = defTabSz.Value.ToString();
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (eaLnBrk.HasValue)
			{
				attribute = "eaLnBrk";
				value = ST_OnOff.ToString(eaLnBrk.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (fontAlgn.HasValue)
			{
				attribute = "fontAlgn";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextFontAlignType>(fontAlgn.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (hangingPunct.HasValue)
			{
				attribute = "hangingPunct";
				value = ST_OnOff.ToString(hangingPunct.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (indent.HasValue)
			{
				attribute = "indent";
				// The invariant culture keeps numbers free of locale-specific signs or grouping,
				// so Read can parse them back.
				value = indent.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (latinLnBrk.HasValue)
			{
				attribute = "latinLnBrk";
				value = ST_OnOff.ToString(latinLnBrk.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}
			
			if (lvl.HasValue)
			{
				attribute = "lvl";
				value = lvl.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}
			
			if (marL.HasValue)
			{
				attribute = "marL";
				value = marL.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (marR.HasValue)
			{
				attribute = "marR";
				value = marR.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}

			if (rtl.HasValue)
			{
				attribute = "rtl";
				value = ST_OnOff.ToString(rtl.Value);
				partManager.XmlWriteManager.WriteAttribute(attribute, value);
			}
		}
		#endregion //Static methods

		#region ISupportSetProperty Members

		/// <summary>
		/// Simple children replace any earlier value. A value of another type is stored as null
		/// through the as cast. DefRPr is a member inherited from the base class.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.LnSpc:
					this.LnSpc = value as CT_TextSpacing;
					break;
				case ElementPropertyIds.SpcBef:
					this.SpcBef = value as CT_TextSpacing;
					break;
				case ElementPropertyIds.SpcAft:
					this.SpcAft = value as CT_TextSpacing;
					break;
				case ElementPropertyIds.TabLst:
					this.TabLst = value as CT_TextTabStopList;
					break;
				case ElementPropertyIds.DefRPr:
					this.DefRPr = value as CT_TextCharacterProperties_DML;
					break;
				case ElementPropertyIds.ExtLst:
					this.ExtLst = value as CT_OfficeArtExtensionList;
					break;
				// Any other id is offered to the bullet groups in order 1 to 4, and only the first
				// group that reports the id receives it. Ids that no group claims are dropped
				// silently.
				default:
					if (this.Group1.HasProperty(propId))
						this.Group1.SetProperty(propId, value);
					else if (this.Group2.HasProperty(propId))
						this.Group2.SetProperty(propId, value);
					else if (this.Group3.HasProperty(propId))
						this.Group3.SetProperty(propId, value);
					else if (this.Group4.HasProperty(propId))
						this.Group4.SetProperty(propId, value);
					break;
			}
		}

		#endregion

		#region Public methods

		/// <summary>
		/// Writes the attributes through Write, then the children in this fixed order: lnSpc,
		/// spcBef, spcAft, the four bullet groups, tabLst, defRPr, extLst. Reordering these calls
		/// changes the sequence of child elements in the output.
		/// </summary>
		public void Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// The typed wrappers are cast back to int? so that Write can format them as plain
			// integers, and null stays null.
			CT_TextParagraphProperties_DML.Write(partManager, elementName, this.Algn, this.DefTabSz, this.EaLnBrk, this.FontAlgn, this.HangingPunct, (int?)this.Indent, this.LatinLnBrk, (int?)this.Lvl, (int?)this.MarL, (int?)this.MarR, this.Rtl);

			if ( LnSpc != null )
				LnSpc.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lnSpc");
			
			if ( SpcBef != null )
				SpcBef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcBef");

			if (SpcAft != null)
				SpcAft.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcAft");

			// The group properties create their instance on read, so each group's Save is called
			// on every save. Each group is passed a null element name.
			if ( Group1 != null )
				Group1.Save(partManager, saveManager, writer, null);

			if (Group2 != null)
				Group2.Save(partManager, saveManager, writer, null);

			if (Group3 != null)
				Group3.Save(partManager, saveManager, writer, null);

			if (Group4 != null)
				Group4.Save(partManager, saveManager, writer, null);

			// Tab stops are wrapped in a tabLst element written here, with one tab child per
			// entry. An empty list still produces an empty tabLst.
			if (TabLst != null)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/tabLst", "a");
				foreach (CT_TextTabStop tabStop in TabLst)
					tabStop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tab");
				writer.WriteEndElement();
			}
			
			// Only default run properties of the DrawingML-specific type are written. Any other
			// type is skipped by the as cast.
			var rPr = this.DefRPr as CT_TextCharacterProperties_DML;

			if ( rPr != null )
				rPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/defRPr");

			if ( ExtLst != null )
				ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			
			// Closes the element that Write opened at the start of this method.
			writer.WriteEndElement();
		}
		#endregion //Public methods

	#region Base class overrides

		/// <summary>
		/// Returns the runtime type name, so subclasses report their own name rather than the name
		/// of this class.
		/// </summary>
		public override string ToString()
		{
			Type t = this.GetType();
			return t != null ? t.Name : base.ToString();
		}

	#endregion //Base class overrides
}
}
