/*
 * Holds parsed table-grid, table-style and related drawing-markup elements as plain object graphs,
 * and moves attribute values between those objects and the XML part managers. When reading, a
 * caller uses each static Read method to pull the current element's attributes into out
 * parameters. Child objects come back in through SetProperty, which most classes implement as a
 * switch on an ElementPropertyIds value that stores the child in the matching property or list.
 * Classes with element groups pass ids they don't own on to lazily created group objects. The
 * static Write methods open an element under the "a" prefix and write only the attributes that are
 * non-null, leaving the element open so the caller can write children and close it.
 */
using System;
using System.Collections.Generic;


using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartReaders;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartWriters;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Collects the gridCol children of a table grid in arrival order. It has no attributes, so
	/// SetProperty is the only way data reaches it.
	/// </summary>
	internal class CT_TableGrid : ISupportSetProperty
	{
		/// <summary>
		/// The constructor leaves this null, so a caller must assign a list before the first
		/// gridCol child is added.
		/// </summary>
		private List<CT_TableCol> gridColField;

		public CT_TableGrid()
		{
		}

		// Элемент: gridCol
		public List<global::Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TableCol> GridCol
		{
			get {
				return this.gridColField;
			}
			set {
				this.gridColField = value;
			}
		}

		#region ISupportSetProperty member

		/// <summary>
		/// Each CT_TableCol id appends one column, so three gridCol elements read in order give a
		/// list of three in that order. A value that is not a CT_TableCol becomes a null entry
		/// through the as-cast, and any other id is ignored without error.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_TableCol:	// gridCol
					GridCol.Add(value as CT_TableCol);
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		/// <summary>
		/// Reports the runtime type name, for example CT_TableGrid, and none of the element's
		/// content.
		/// </summary>
		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// A list of table styles plus a def attribute. The styles arrive one at a time through
	/// SetProperty, while def travels through the static Read and Write helpers.
	/// </summary>
	internal class CT_TableStyleList : ISupportSetProperty
	{
		/// <summary>
		/// Also left null by the constructor, so it must be assigned before tblStyle children are
		/// added.
		/// </summary>
		private List<CT_TableStyle> tblStyleField;

		/// <summary>
		/// Stays null until a caller copies in the value that Read returns.
		/// </summary>
		private string defField;

		public CT_TableStyleList()
		{
		}

		// Элемент: tblStyle
		public List<CT_TableStyle> TblStyle
		{
			get {
				return this.tblStyleField;
			}
			set {
				this.tblStyleField = value;
			}
		}

		// Атрибут: def
		public string Def
		{
			get {
				return this.defField;
			}
			set {
				this.defField = value;
			}
		}

		#region XmlPartManagerBase helper methods

		/// <summary>
		/// Scans every attribute of the element the read manager is on and compares each one by its
		/// strict qualified name. That name is resolved through the document manager, so a prefixed
		/// spelling is normalized before the switch. def stays null when the attribute is absent, a
		/// repeated def leaves the later value, and attributes with other names are skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string def)
		{
			def = null;

			foreach (var a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = a.AttributeName;
				var strictName = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);
				switch (strictName)
				{
					case "def":	// Атрибут: def
						def = a.Value;
						break;
				}
			}
		}

		/// <summary>
		/// Opens elementName under the "a" prefix and adds def only when it is non-null, so passing
		/// null gives a bare start tag. The element is not closed here; the caller writes any
		/// tblStyle children and ends it.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string def)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			// V and AN are scratch holders for the attribute value and name, reused for each
			// attribute written.
			string V = null;
			string AN = null;

			if (null != def)
			{
				AN = "def";
				V = def;
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
		}

		#endregion XmlPartManagerBase helper methods

		#region ISupportSetProperty member

		/// <summary>
		/// Appends each tblStyle child in arrival order; any other id is ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_TableStyle:	// tblStyle
					TblStyle.Add(value as CT_TableStyle);
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// One table style: an optional tblBg, thirteen optional CT_TablePartStyle slots from wholeTbl
	/// through nwCell, an extension list, and the styleId and styleName attributes.
	/// </summary>
	internal class CT_TableStyle : ISupportSetProperty 
	{
		private CT_TableBackgroundStyle tblBgField;

		private CT_TablePartStyle wholeTblField;

		private CT_TablePartStyle band1HField;

		private CT_TablePartStyle band2HField;

		private CT_TablePartStyle band1VField;

		private CT_TablePartStyle band2VField;

		private CT_TablePartStyle lastColField;

		private CT_TablePartStyle firstColField;

		private CT_TablePartStyle lastRowField;

		private CT_TablePartStyle seCellField;

		private CT_TablePartStyle swCellField;

		private CT_TablePartStyle firstRowField;

		private CT_TablePartStyle neCellField;

		private CT_TablePartStyle nwCellField;

		private CT_OfficeArtExtensionList extLstField;

		private string styleIdField;

		private string styleNameField;

		public CT_TableStyle()
		{
		}

		// Элемент: tblBg
		public CT_TableBackgroundStyle TblBg
		{
			get {
				return this.tblBgField;
			}
			set {
				this.tblBgField = value;
			}
		}

		// Элемент: wholeTbl
		public CT_TablePartStyle WholeTbl
		{
			get {
				return this.wholeTblField;
			}
			set {
				this.wholeTblField = value;
			}
		}

		// Элемент: band1H
		public CT_TablePartStyle Band1H
		{
			get {
				return this.band1HField;
			}
			set {
				this.band1HField = value;
			}
		}

		// Элемент: band2H
		public CT_TablePartStyle Band2H
		{
			get {
				return this.band2HField;
			}
			set {
				this.band2HField = value;
			}
		}

		// Элемент: band1V
		public CT_TablePartStyle Band1V
		{
			get {
				return this.band1VField;
			}
			set {
				this.band1VField = value;
			}
		}

		// Элемент: band2V
		public CT_TablePartStyle Band2V
		{
			get {
				return this.band2VField;
			}
			set {
				this.band2VField = value;
			}
		}

		// Элемент: lastCol
		public CT_TablePartStyle LastCol
		{
			get {
				return this.lastColField;
			}
			set {
				this.lastColField = value;
			}
		}

		// Элемент: firstCol
		public CT_TablePartStyle FirstCol
		{
			get {
				return this.firstColField;
			}
			set {
				this.firstColField = value;
			}
		}

		// Элемент: lastRow
		public CT_TablePartStyle LastRow
		{
			get {
				return this.lastRowField;
			}
			set {
				this.lastRowField = value;
			}
		}

		// Элемент: seCell
		public CT_TablePartStyle SeCell
		{
			get {
				return this.seCellField;
			}
			set {
				this.seCellField = value;
			}
		}

		// Элемент: swCell
		public CT_TablePartStyle SwCell
		{
			get {
				return this.swCellField;
			}
			set {
				this.swCellField = value;
			}
		}

		// Элемент: firstRow
		public CT_TablePartStyle FirstRow
		{
			get {
				return this.firstRowField;
			}
			set {
				this.firstRowField = value;
			}
		}

		// Элемент: neCell
		public CT_TablePartStyle NeCell
		{
			get {
				return this.neCellField;
			}
			set {
				this.neCellField = value;
			}
		}

		// Элемент: nwCell
		public CT_TablePartStyle NwCell
		{
			get {
				return this.nwCellField;
			}
			set {
				this.nwCellField = value;
			}
		}

		// Элемент: extLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}

		// Атрибут: styleId
		public string StyleId
		{
			get {
				return this.styleIdField;
			}
			set {
				this.styleIdField = value;
			}
		}

		// Атрибут: styleName
		public string StyleName
		{
			get {
				return this.styleNameField;
			}
			set {
				this.styleNameField = value;
			}
		}

		#region XmlPartManagerBase helper methods

		/// <summary>
		/// Static and writes only to its out parameters, so the caller has to copy styleId and
		/// styleName onto the object itself. Each stays null when its attribute is absent, and
		/// other attributes are skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string styleId, out string styleName)
		{
			styleId = null;
			styleName = null;

			foreach (var a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = a.AttributeName;
				var strictName = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);
				switch (strictName)
				{
					case "styleId":	// Атрибут: styleId
						styleId = a.Value;
						break;

					case "styleName":	// Атрибут: styleName
						styleName = a.Value;
						break;
				}
			}
		}

		/// <summary>
		/// Writes styleId before styleName when both are set. With styleId set and styleName null,
		/// the output is the start tag with a single styleId attribute, and the element is left
		/// open.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string styleId, string styleName)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string V = null;
			string AN = null;

			if (null != styleId)
			{
				AN = "styleId";
				V = styleId;
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
			if (null != styleName)
			{
				AN = "styleName";
				V = styleName;
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
		}

		#endregion XmlPartManagerBase helper methods

		#region ISupportSetProperty member

		/// <summary>
		/// All thirteen part-style slots share the CT_TablePartStyle type, so the id suffix alone
		/// (for example CT_TablePartStyle__band1H) decides which slot is filled. A second value for
		/// the same id replaces the first, and a value of the wrong type is stored as null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_TableBackgroundStyle:	// tblBg
					TblBg = value as CT_TableBackgroundStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__wholeTbl:	// wholeTbl
					WholeTbl = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__band1H:	// band1H
					Band1H = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__band2H:	// band2H
					Band2H = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__band1V:	// band1V
					Band1V = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__band2V:	// band2V
					Band2V = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__lastCol:	// lastCol
					LastCol = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__firstCol:	// firstCol
					FirstCol = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__lastRow:	// lastRow
					LastRow = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__seCell:	// seCell
					SeCell = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__swCell:	// swCell
					SwCell = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__firstRow:	// firstRow
					FirstRow = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__neCell:	// neCell
					NeCell = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_TablePartStyle__nwCell:	// nwCell
					NwCell = value as CT_TablePartStyle;
					break;

				case ElementPropertyIds.CT_OfficeArtExtensionList:	// extLst
					ExtLst = value as CT_OfficeArtExtensionList;
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Has no properties of its own. Everything it receives is routed to one of two element groups,
	/// a fill-style group and an effect-style group.
	/// </summary>
	internal class CT_TableBackgroundStyle : ISupportSetProperty
	{
		#region Fields

		// Группа: EG_ThemeableFillStyle
		private EG_ThemeableFillStyle _group1;

		// Группа: EG_ThemeableEffectStyle
		private EG_ThemeableEffectStyle _group2;

		#endregion Fields

		public CT_TableBackgroundStyle()
		{
		}
		#region XmlElementGroups

		/// <summary>
		/// Created on first access and the same instance is returned afterwards, so SetProperty can
		/// query it without a null check. Even a lookup that claims nothing leaves the group
		/// allocated.
		/// </summary>
		public EG_ThemeableFillStyle Group1 { get { if (null == this._group1) this._group1 = new EG_ThemeableFillStyle(); return this._group1; } }

		/// <summary>
		/// Same lazy pattern. In SetProperty it is reached, and so allocated, only when Group1
		/// declines the id.
		/// </summary>
		public EG_ThemeableEffectStyle Group2 { get { if (null == this._group2) this._group2 = new EG_ThemeableEffectStyle(); return this._group2; } }

		#endregion XmlElementGroups

		#region ISupportSetProperty member

		/// <summary>
		/// Group1 is asked first, so an id that both groups accept lands only in the fill group. An
		/// id that neither group claims is dropped without error.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			if (Group1.HasProperty(propId))
			{
				Group1.SetProperty(propId, value);
				return;
			}
			if (Group2.HasProperty(propId))
			{
				Group2.SetProperty(propId, value);
				return;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// A part style pairs a text style (tcTxStyle) with a cell style (tcStyle). Both are optional
	/// and start null until SetProperty or a caller assigns them.
	/// </summary>
	internal class CT_TablePartStyle : ISupportSetProperty 
	{
		private CT_TableStyleTextStyle tcTxStyleField;

		private CT_TableStyleCellStyle tcStyleField;

		public CT_TablePartStyle()
		{
		}

		// Элемент: tcTxStyle
		public CT_TableStyleTextStyle TcTxStyle
		{
			get {
				return this.tcTxStyleField;
			}
			set {
				this.tcTxStyleField = value;
			}
		}

		// Элемент: tcStyle
		public CT_TableStyleCellStyle TcStyle
		{
			get {
				return this.tcStyleField;
			}
			set {
				this.tcStyleField = value;
			}
		}

		#region ISupportSetProperty member

		/// <summary>
		/// Each child type has its own id, so the two cases can't collide. A repeated id overwrites
		/// the earlier child, and other ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_TableStyleCellStyle:	// tcStyle
					TcStyle = value as CT_TableStyleCellStyle;
					break;

				case ElementPropertyIds.CT_TableStyleTextStyle:	// tcTxStyle
					TcTxStyle = value as CT_TableStyleTextStyle;
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Text styling for a table part: b and i held as nullable ST_OnOffStyleType, an extension
	/// list, and two lazily built groups for font and color children.
	/// </summary>
	internal class CT_TableStyleTextStyle : ISupportSetProperty
	{
		// Default values ST_OnOffStyleType
		internal const ST_OnOffStyleType DefaultI = ST_OnOffStyleType.def;
		/// <summary>
		/// Both defaults are def. The b and i fields start null and their getters return them
		/// unchanged, so these constants are never applied automatically.
		/// </summary>
		internal const ST_OnOffStyleType DefaultB = ST_OnOffStyleType.def;

		#region Fields

		private CT_OfficeArtExtensionList extLstField;

		/// <summary>
		/// Null means the b attribute was not present, which is distinct from any explicit value,
		/// including def.
		/// </summary>
		private System.Nullable<ST_OnOffStyleType> bField;

		private System.Nullable<ST_OnOffStyleType> iField;

		// Группа: EG_ThemeableFontStyles
		private EG_ThemeableFontStyles _group1;

		// Группа: EG_ColorChoice_DML
		private EG_ColorChoice_DML _group2;

		#endregion Fields

		public CT_TableStyleTextStyle()
		{
		}

		// Элемент: extLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}

		// Атрибут: b
		public System.Nullable<ST_OnOffStyleType> B
		{
			get {
				return this.bField;
			}
            set {
                this.bField = value;
            }
		}

		// Атрибут: i
		public System.Nullable<ST_OnOffStyleType> I
		{
			get {
				return this.iField;
			}
            set {
                this.iField = value;
            }
		}

		#region XmlElementGroups

		/// <summary>
		/// First access allocates the group, and later accesses return the same instance.
		/// </summary>
		public EG_ThemeableFontStyles Group1 { get { if (null == this._group1) this._group1 = new EG_ThemeableFontStyles(); return this._group1; } }

		/// <summary>
		/// Reached in SetProperty only after extLst and Group1 have both declined the id.
		/// </summary>
		public EG_ColorChoice_DML Group2 { get { if (null == this._group2) this._group2 = new EG_ColorChoice_DML(); return this._group2; } }

		#endregion XmlElementGroups

		#region XmlPartManagerBase helper methods

		/// <summary>
		/// Parses b and i through ParseAttributeEnumValue, passing the raw text together with
		/// ST_OnOffStyleType.on as its second argument. Either output stays null when its attribute
		/// is missing, and any other attribute is skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out System.Nullable<ST_OnOffStyleType> b, out System.Nullable<ST_OnOffStyleType> i)
		{
			b = null;
			i = null;

			foreach (var a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = a.AttributeName;
				var strictName = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);
				switch (strictName)
				{
					case "b":	// Атрибут: b
						b = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_OnOffStyleType>(a.Value, ST_OnOffStyleType.on);
						break;

					case "i":	// Атрибут: i
						i = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_OnOffStyleType>(a.Value, ST_OnOffStyleType.on);
						break;
				}
			}
		}

		/// <summary>
		/// b and i default to null, so a call with only elementName writes a bare start tag. With b
		/// set and i null, only the b attribute is written, its text produced by
		/// GetEnumAttributeString. The element is left open.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<ST_OnOffStyleType> b = null, System.Nullable<ST_OnOffStyleType> i = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string V = null;
			string AN = null;

			if (null != b)
			{
				AN = "b";
				V = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_OnOffStyleType>(b.Value);
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
			if (null != i)
			{
				AN = "i";
				V = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_OnOffStyleType>(i.Value);
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
		}

		#endregion XmlPartManagerBase helper methods

		#region ISupportSetProperty member

		/// <summary>
		/// extLst is matched first and returns at once, so it never reaches the groups. Other ids
		/// go to the font group before the color group, and an id that none of them claims is
		/// dropped.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_OfficeArtExtensionList:	// extLst
					ExtLst = value as CT_OfficeArtExtensionList;
					return;
			}
			if (Group1.HasProperty(propId))
			{
				Group1.SetProperty(propId, value);
				return;
			}
			if (Group2.HasProperty(propId))
			{
				Group2.SetProperty(propId, value);
				return;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Cell styling for a table part: a tcBdr border style, a cell3D element and one lazily created
	/// fill group.
	/// </summary>
	internal class CT_TableStyleCellStyle : ISupportSetProperty
	{
		#region Fields

		private CT_TableCellBorderStyle tcBdrField;

		private CT_Cell3D cell3DField;

		// Группа: EG_ThemeableFillStyle
		private EG_ThemeableFillStyle _group;

		#endregion Fields

		public CT_TableStyleCellStyle()
		{
		}

		// Элемент: tcBdr
		public CT_TableCellBorderStyle TcBdr
		{
			get {
				return this.tcBdrField;
			}
			set {
				this.tcBdrField = value;
			}
		}

		// Элемент: cell3D
		public CT_Cell3D Cell3D
		{
			get {
				return this.cell3DField;
			}
			set {
				this.cell3DField = value;
			}
		}

		#region XmlElementGroups

		/// <summary>
		/// Allocated on first access, as with the other group getters.
		/// </summary>
		public EG_ThemeableFillStyle Group { get { if (null == this._group) this._group = new EG_ThemeableFillStyle(); return this._group; } }

		#endregion XmlElementGroups

		#region ISupportSetProperty member

		/// <summary>
		/// The two direct children return immediately and never reach the fill group. Any other id
		/// is offered to Group, which the check allocates even when it doesn't claim the id.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_Cell3D:	// cell3D
					Cell3D = value as CT_Cell3D;
					return;

				case ElementPropertyIds.CT_TableCellBorderStyle:	// tcBdr
					TcBdr = value as CT_TableCellBorderStyle;
					return;
			}
			if (Group.HasProperty(propId))
			{
				Group.SetProperty(propId, value);
				return;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Nine optional child slots: eight line styles named left, right, top, bottom, insideH,
	/// insideV, tl2br and tr2bl, plus an extension list.
	/// </summary>
	internal class CT_TableCellBorderStyle : ISupportSetProperty
	{
		#region Fields

		private CT_ThemeableLineStyle leftField;

		private CT_ThemeableLineStyle rightField;

		private CT_ThemeableLineStyle topField;

		private CT_ThemeableLineStyle bottomField;

		private CT_ThemeableLineStyle insideHField;

		private CT_ThemeableLineStyle insideVField;

		private CT_ThemeableLineStyle tl2brField;

		private CT_ThemeableLineStyle tr2blField;

		private CT_OfficeArtExtensionList extLstField;

		#endregion Fields

		public CT_TableCellBorderStyle()
		{
		}

		// Элемент: left
		public CT_ThemeableLineStyle Left
		{
			get {
				return this.leftField;
			}
			set {
				this.leftField = value;
			}
		}

		// Элемент: right
		public CT_ThemeableLineStyle Right
		{
			get {
				return this.rightField;
			}
			set {
				this.rightField = value;
			}
		}

		// Элемент: top
		public CT_ThemeableLineStyle Top
		{
			get {
				return this.topField;
			}
			set {
				this.topField = value;
			}
		}

		// Элемент: bottom
		public CT_ThemeableLineStyle Bottom
		{
			get {
				return this.bottomField;
			}
			set {
				this.bottomField = value;
			}
		}

		// Элемент: insideH
		public CT_ThemeableLineStyle InsideH
		{
			get {
				return this.insideHField;
			}
			set {
				this.insideHField = value;
			}
		}

		// Элемент: insideV
		public CT_ThemeableLineStyle InsideV
		{
			get {
				return this.insideVField;
			}
			set {
				this.insideVField = value;
			}
		}

		// Элемент: tl2br
		public CT_ThemeableLineStyle Tl2br
		{
			get {
				return this.tl2brField;
			}
			set {
				this.tl2brField = value;
			}
		}

		// Элемент: tr2bl
		public CT_ThemeableLineStyle Tr2bl
		{
			get {
				return this.tr2blField;
			}
			set {
				this.tr2blField = value;
			}
		}

		// Элемент: extLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}

		#region ISupportSetProperty member

		/// <summary>
		/// The eight line slots share one type, so the id suffix alone picks the slot. A repeated
		/// id overwrites, a wrong-type value stores null, and unknown ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_ThemeableLineStyle__left:	// left
					Left = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__right:	// right
					Right = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__top:	// top
					Top = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__bottom:	// bottom
					Bottom = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__insideH:	// insideH
					InsideH = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__insideV:	// insideV
					InsideV = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__tl2br:	// tl2br
					Tl2br = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_ThemeableLineStyle__tr2bl:	// tr2bl
					Tr2bl = value as CT_ThemeableLineStyle;
					break;

				case ElementPropertyIds.CT_OfficeArtExtensionList:	// extLst
					ExtLst = value as CT_OfficeArtExtensionList;
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Wraps a single child whose type varies, stored in Item as a plain object.
	/// </summary>
	internal class CT_ThemeableLineStyle : ISupportSetProperty
	{
		#region Fields

		private System.Object itemField; // ln | lnRef | noFill

		#endregion Fields

		#region IElement

		public Object Item { get { return this.itemField; } set { this.itemField = value; } }

		#endregion IElement

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString

		#region ISupportSetProperty member

		/// <summary>
		/// The explicit interface implementation ignores every id and value. Item is filled only by
		/// assigning the property directly.
		/// </summary>
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
		}

		#endregion ISupportSetProperty member
	}

	/// <summary>
	/// 3D settings for a cell: optional bevel, lightRig and extension-list children, plus a
	/// nullable prstMaterial attribute.
	/// </summary>
	internal class CT_Cell3D : ISupportSetProperty 
	{
		// Default values ST_PresetMaterialType
		internal const ST_PresetMaterialType DefaultPrstMaterial = ST_PresetMaterialType.plastic;

		#region Fields

		private CT_Bevel bevelField;

		private CT_LightRig lightRigField;

		private CT_OfficeArtExtensionList extLstField;

		/// <summary>
		/// Null when prstMaterial is absent; the getter does not substitute DefaultPrstMaterial.
		/// </summary>
		private System.Nullable<ST_PresetMaterialType> prstMaterialField;

		#endregion Fields

		public CT_Cell3D()
		{
		}
		#region IElement

		// Элемент: bevel
		public CT_Bevel Bevel
		{
			get {
				return this.bevelField;
			}
			set {
				this.bevelField = value;
			}
		}

		// Элемент: lightRig
		public CT_LightRig LightRig
		{
			get {
				return this.lightRigField;
			}
			set {
				this.lightRigField = value;
			}
		}

		// Элемент: extLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}

		// Атрибут: prstMaterial
		public System.Nullable<ST_PresetMaterialType> PrstMaterial
		{
			get {
				return this.prstMaterialField;
			}
            set {
                this.prstMaterialField = value;
            }
		}

		#endregion IElement

		#region XmlPartManagerBase helper methods

		/// <summary>
		/// Reads a single attribute, so a plain comparison takes the place of a switch. The parser
		/// gets ST_PresetMaterialType.legacyMatte as its second argument, and with no prstMaterial
		/// attribute the result stays null.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out System.Nullable<ST_PresetMaterialType> prstMaterial)
		{
			prstMaterial = null;

			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = a.AttributeName;
				string strictName = attributeName.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager);
				if ("prstMaterial" == strictName)
				{
					// CT_Cell3D.prstMaterial
					prstMaterial = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PresetMaterialType>(a.Value, ST_PresetMaterialType.legacyMatte);
				}
			}
		}

		/// <summary>
		/// Writes prstMaterial only when it is non-null. For example, passing plastic gives the
		/// start tag with one prstMaterial attribute whose text comes from GetEnumAttributeString,
		/// and the element is left open.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<ST_PresetMaterialType> prstMaterial = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string V = null;
			string AN = null;

			if (null != prstMaterial)
			{
				AN = "prstMaterial";
				V = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_PresetMaterialType>(prstMaterial.Value);
				partManager.XmlWriteManager.WriteAttribute(AN, V);
			}
		}

		#endregion XmlPartManagerBase helper methods

		#region ISupportSetProperty member

		/// <summary>
		/// Stores the bevel, lightRig and extLst children. The prstMaterial attribute reaches the
		/// object from Read's out parameter, not from this method.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_Bevel:	// bevel
					Bevel = value as CT_Bevel;
					break;

				case ElementPropertyIds.CT_LightRig:	// lightRig
					LightRig = value as CT_LightRig;
					break;

				case ElementPropertyIds.CT_OfficeArtExtensionList:	// extLst
					ExtLst = value as CT_OfficeArtExtensionList;
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}

	/// <summary>
	/// Paragraph properties for a default level and for levels 1 through 9 of a text list, each
	/// optional, plus an extension list.
	/// </summary>
	internal class CT_TextListStyle_DML : ISupportSetProperty
	{
		private CT_TextParagraphProperties_DML defPPrField;

		private CT_TextParagraphProperties_DML lvl1pPrField;

		private CT_TextParagraphProperties_DML lvl2pPrField;

		private CT_TextParagraphProperties_DML lvl3pPrField;

		private CT_TextParagraphProperties_DML lvl4pPrField;

		private CT_TextParagraphProperties_DML lvl5pPrField;

		private CT_TextParagraphProperties_DML lvl6pPrField;

		private CT_TextParagraphProperties_DML lvl7pPrField;

		private CT_TextParagraphProperties_DML lvl8pPrField;

		private CT_TextParagraphProperties_DML lvl9pPrField;

		private CT_OfficeArtExtensionList extLstField;

		public CT_TextListStyle_DML()
		{
		}

		// Элемент: defPPr
		public CT_TextParagraphProperties_DML DefPPr
		{
			get {
				return this.defPPrField;
			}
			set {
				this.defPPrField = value;
			}
		}

		// Элемент: lvl1pPr
		public CT_TextParagraphProperties_DML Lvl1pPr
		{
			get {
				return this.lvl1pPrField;
			}
			set {
				this.lvl1pPrField = value;
			}
		}

		// Элемент: lvl2pPr
		public CT_TextParagraphProperties_DML Lvl2pPr
		{
			get {
				return this.lvl2pPrField;
			}
			set {
				this.lvl2pPrField = value;
			}
		}

		// Элемент: lvl3pPr
		public CT_TextParagraphProperties_DML Lvl3pPr
		{
			get {
				return this.lvl3pPrField;
			}
			set {
				this.lvl3pPrField = value;
			}
		}

		// Элемент: lvl4pPr
		public CT_TextParagraphProperties_DML Lvl4pPr
		{
			get {
				return this.lvl4pPrField;
			}
			set {
				this.lvl4pPrField = value;
			}
		}

		// Элемент: lvl5pPr
		public CT_TextParagraphProperties_DML Lvl5pPr
		{
			get {
				return this.lvl5pPrField;
			}
			set {
				this.lvl5pPrField = value;
			}
		}

		// Элемент: lvl6pPr
		public CT_TextParagraphProperties_DML Lvl6pPr
		{
			get {
				return this.lvl6pPrField;
			}
			set {
				this.lvl6pPrField = value;
			}
		}

		// Элемент: lvl7pPr
		public CT_TextParagraphProperties_DML Lvl7pPr
		{
			get {
				return this.lvl7pPrField;
			}
			set {
				this.lvl7pPrField = value;
			}
		}

		// Элемент: lvl8pPr
		public CT_TextParagraphProperties_DML Lvl8pPr
		{
			get {
				return this.lvl8pPrField;
			}
			set {
				this.lvl8pPrField = value;
			}
		}

		// Элемент: lvl9pPr
		public CT_TextParagraphProperties_DML Lvl9pPr
		{
			get {
				return this.lvl9pPrField;
			}
			set {
				this.lvl9pPrField = value;
			}
		}

		// Элемент: extLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get {
				return this.extLstField;
			}
			set {
				this.extLstField = value;
			}
		}

		#region ISupportSetProperty member

		/// <summary>
		/// Eleven ids map one-to-one onto the eleven slots. The lvl ids differ only by their
		/// number, so pairing a case with the wrong property would quietly shift every paragraph
		/// level. A repeated id overwrites, and unknown ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.CT_TextParagraphProperties_DML__defPPr:	// defPPr
					DefPPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl1pPr:	// lvl1pPr
					Lvl1pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl2pPr:	// lvl2pPr
					Lvl2pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl3pPr:	// lvl3pPr
					Lvl3pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl4pPr:	// lvl4pPr
					Lvl4pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl5pPr:	// lvl5pPr
					Lvl5pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl6pPr:	// lvl6pPr
					Lvl6pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl7pPr:	// lvl7pPr
					Lvl7pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl8pPr:	// lvl8pPr
					Lvl8pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_TextParagraphProperties_DML__lvl9pPr:	// lvl9pPr
					Lvl9pPr = value as CT_TextParagraphProperties_DML;
					break;

				case ElementPropertyIds.CT_OfficeArtExtensionList:	// extLst
					ExtLst = value as CT_OfficeArtExtensionList;
					break;
			}
		}

		#endregion ISupportSetProperty member

		#region ToString

		/// <summary>
		/// Reports the runtime type name, for example CT_TextListStyle_DML, with no element
		/// content.
		/// </summary>
		public override string ToString()
		{
			Type objType = GetType();

			if (null != objType)
				return objType.Name;

			return base.ToString();
		}

		#endregion ToString
	}
}
