namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
	using System.Xml.Serialization;
	using System.Xml.Schema;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using System.Globalization;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

	
	/// <summary>
	/// ECMA-376, Part 4, 21.1.3.16; Part 1, 5.1.9.16
	/// </summary>
	/// <remarks>
	///   <para>This element contains all the visual properties that are to be applied to the contents of a particular table cell. These table cell properties specify visual behavior and formatting for a given table cell, independent of the overall table properties expressed earlier within the object model. These properties have a higher priority when being applied to a particular cell within a given table, since they are attempting to specify the properties for a particular element. This allows for a narrower specification of overrides (in the case where there are any being specified).</para>
	///   <para>Part 4, 21.1.3.16: complex type - a_CT_TableCellProperties &lt;------ Parent element `a:tcPr`</para>
	///   <para>Part 1, 5.1.9.16: complex type - CT_TableCellProperties &lt;------ Parent element `a:tcPr`</para>
	/// </remarks>
	[XmlType(AnonymousType=true, Namespace=XmlNamespaces.Presentationml)]
	[XmlRoot(Namespace=XmlNamespaces.Drawingml)]
	[Serializable()]
	internal class CT_TableCellProperties : ISupportSetProperty
	{
		//CT_LineProperties lnL [0..1]
		private CT_LineProperties_DML lnLField;
		//CT_LineProperties lnR [0..1]
		private CT_LineProperties_DML lnRField;
		//CT_LineProperties lnT [0..1]
		private CT_LineProperties_DML lnTField;
		//CT_LineProperties lnB [0..1]
		private CT_LineProperties_DML lnBField;
		//CT_LineProperties lnTlToBr [0..1]
		private CT_LineProperties_DML lnTlToBrField;
		//CT_LineProperties lnBlToTr [0..1]
		private CT_LineProperties_DML lnBlToTrField;
		//CT_Cell3D [0..1]
		private CT_Cell3D cell3DField;
		//CT_OfficeArtExtensionList [0..1]
		private CT_OfficeArtExtensionList extLstField;
		/// <summary>
		/// All layout attributes are nullable so Write emits only those that were actually present.
		/// </summary>
		private System.Nullable<int> marLField;
		private System.Nullable<int> marRField;
		private System.Nullable<int> marTField;
		private System.Nullable<int> marBField;
		private System.Nullable<ST_TextVerticalType> vertField;
		private System.Nullable<ST_TextAnchoringType> anchorField;
		private System.Nullable<bool> anchorCtrField;
		private System.Nullable<ST_TextHorzOverflowType> horzOverflowField;
		/// <summary>
		/// Created on first access through Group, which SetProperty falls back to for fill ids.
		/// </summary>
		private EG_FillProperties _group;
		/// <summary>
		/// Left margin inset to be used during text layout within a table cell.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>91440</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@marL &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@marL &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> MarL
		{
			get
			{
				return this.marLField;
			}
			set
			{
				this.marLField = value;
			}
		}
		/// <summary>
		/// Right margin inset to be used during text layout within a table cell.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>91440</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@marR &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@marR &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> MarR
		{
			get
			{
				return this.marRField;
			}
			set
			{
				this.marRField = value;
			}
		}
		/// <summary>
		/// Top margin inset to be used during text layout within a cell.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>45720</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@marT &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@marT &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> MarT
		{
			get
			{
				return this.marTField;
			}
			set
			{
				this.marTField = value;
			}
		}
		/// <summary>
		/// Bottom margin inset to be used during text layout within a cell.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>45720</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@marB &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@marB &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> MarB
		{
			get
			{
				return this.marBField;
			}
			set
			{
				this.marBField = value;
			}
		}
		/// <summary>
		/// This attribute determines whether the text inside of a shape is horizontal, vertical or some other text direction format.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>horz</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@vert &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@vert &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<ST_TextVerticalType> Vert
		{
			get
			{
				return this.vertField;
			}
			set
			{
				this.vertField = value;
			}
		}
		/// <summary>
		/// This attribute specifies the anchor position of the text within a cell between top, center and bottom.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>t</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@anchor &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@anchor &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<ST_TextAnchoringType> Anchor
		{
			get
			{
				return this.anchorField;
			}
			set
			{
				this.anchorField = value;
			}
		}
		/// <summary>
		/// This attribute specifies the centering of the text within a cell horizontally. This is separate from the vertical anchor and is meant to provide additional flexibility, so that a consumer can anchor the text top, bottom, or centered, but still have it be centered horizontal within that bounding rectangle.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@anchorCtr &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@anchorCtr &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> AnchorCtr
		{
			get
			{
				return this.anchorCtrField;
			}
			set
			{
				this.anchorCtrField = value;
			}
		}
		/// <summary>
		/// This attribute specifies whether text overflows horizontally beyond the shape's bounding box.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>overflow</c>.</para>
		///   <para>Part 4, 21.1.3.16 : attribute - a_CT_TableCellProperties/@horzOverflow &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : attribute - CT_TableCellProperties/@horzOverflow &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<ST_TextHorzOverflowType> HorzOverflow
		{
			get
			{
				return this.horzOverflowField;
			}
			set
			{
				this.horzOverflowField = value;
			}
		}


		/// <summary>
		/// Margin defaults are in EMU: 91440 is a tenth of an inch on the left and right (914400
		/// per inch), and 45720 is a twentieth of an inch on the top and bottom. Read does not
		/// apply them; an absent margin stays null.
		/// </summary>
		internal const bool DefaultAnchorCtr = false;
		internal const int DefaultMarB = 45720;
		internal const int DefaultMarT = 45720;
		internal const int DefaultMarR = 91440;
		internal const int DefaultMarL = 91440;


		/// <summary>
		/// Gets the <c>EG_FillProperties</c> object, which can represent a `choice` from the DrawingML Reference Guide.
		/// </summary>
		/// <remarks>
		///   <para>If the object isn't instantiated, it will be lazy-loaded when the getter is called.</para>
		/// </remarks>
		public EG_FillProperties Group
		{
			get
			{
				if (_group == null)
				{
					_group = new EG_FillProperties();
				}
				return _group;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the left border edge of a single table cell within a table. The line within this element is the border that is drawn on the left edge of the cell (on top of any cellular fills and underneath any text in the cell).
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnL &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnL &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnL
		{
			get
			{
				return this.lnLField;
			}
			set
			{
				this.lnLField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the right border edge of a single table cell within a table. The line within this element is the border that is drawn on the right edge of the cell (on top of any cellular fills and underneath any text in the cell).
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnR &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnR &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnR
		{
			get
			{
				return this.lnRField;
			}
			set
			{
				this.lnRField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the top border edge of a single table cell within a table. The line within this element is the border that is drawn on the top edge of the cell (on top of any cellular fills and underneath any text in the cell).
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnT &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnT &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnT
		{
			get
			{
				return this.lnTField;
			}
			set
			{
				this.lnTField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the bottom border edge of a single table cell within a table. The line within this element is the border that is drawn on the bottom edge of the cell (on top of any cellular fills and underneath any text in the cell).
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnB &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnB &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnB
		{
			get
			{
				return this.lnBField;
			}
			set
			{
				this.lnBField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the horizontal diagonal border edge of a single table cell within a table. This diagonal border goes from the top left corner of the cell to the bottom right corner, and can best be represented as a back-slash. The line within this element is the border that is drawn on top of any cellular fills and underneath any text in the cell.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnTlToBr &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnTlToBr &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnTlToBr
		{
			get
			{
				return this.lnTlToBrField;
			}
			set
			{
				this.lnTlToBrField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties specific to the horizontal diagonal border edge of a single table cell within a table. This diagonal border goes from the bottom left corner of the cell to the top right corner, and can best be represented as a forward-slash. The line within this element is the border that is drawn on top of any cellular fills and underneath any text in the cell.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_lnBlToTr &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_lnBlToTr &lt;------ This property</para>
		/// </remarks>
		public CT_LineProperties_DML LnBlToTr
		{
			get
			{
				return this.lnBlToTrField;
			}
			set
			{
				this.lnBlToTrField = value;
			}
		}

		/// <summary>
		/// This element defines all of the properties related to the extrusion and contour to be applied to this cell. These 3D shape properties also define whether or not the specified shape should be shown in a three dimensional space.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_cell3D &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_cell3D &lt;------ This property</para>
		/// </remarks>
		public CT_Cell3D Cell3D
		{
			get
			{
				return this.cell3DField;
			}
			set
			{
				this.cell3DField = value;
			}
		}

		/// <summary>
		/// This element specifies that a system of extensibility can be utilized with this area of the object model. See the XSD documentation for more details.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.16 : element - a_CT_TableCellProperties/a_ext_LstExt &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.16 : element - CT_TableCellProperties/a_ext_LstExt &lt;------ This property</para>
		/// </remarks>
		public CT_OfficeArtExtensionList ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}


		/// <summary>
		/// Reads the eight layout attributes of tcPr. Every output starts as null and is set only
		/// if its attribute appears.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out int? marL, out int? marR, out int? marT, out int? marB, out ST_TextVerticalType? vert, out ST_TextAnchoringType? anchor, out bool? anchorCtr, out ST_TextHorzOverflowType? horzOverflow)
		{
			marL = null;
			marR = null;
			marT = null;
			marB = null;
			vert = null;
			anchor = null;
			anchorCtr = null;
			horzOverflow = null;

			
            foreach ( AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo name = attribute.AttributeName;

                switch( name.GetStrictQualifiedName(partManager.DocumentManager) )
                {
				case "marL":
					// Margins are parsed as int with the invariant culture; values outside the int
					// range or non-numeric text throw instead of being clamped.
					marL = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "marR":
					marR = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "marT":
					marT = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "marB":
					marB = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "vert":
					// The second argument is the fallback passed to ParseAttributeEnumValue, here
					// the schema default horz, so a present but unrecognised value is not left
					// null.
					vert = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextVerticalType>(attribute.Value, ST_TextVerticalType.horz);
					break;
				case "anchor":
					// The fallback t matches the schema default for anchor.
					anchor = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextAnchoringType>(attribute.Value, ST_TextAnchoringType.t);
					break;
				case "anchorCtr":
					anchorCtr = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "horzOverflow":
					// The fallback overflow matches the schema default for horzOverflow.
					horzOverflow = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextHorzOverflowType>(attribute.Value, ST_TextHorzOverflowType.overflow);
					break;
				default:
                        break;
                }
            }
		}

		/// <summary>
		/// Parameters and output are in alphabetical order (anchor, anchorCtr, horzOverflow, marB,
		/// marL, marR, marT, vert), not the order Read uses. Only non-null values are written and
		/// the element is left open for the border children.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_TextAnchoringType? anchor = null, bool? anchorCtr = null, ST_TextHorzOverflowType? horzOverflow = null, int? marB = null, int? marL = null, int? marR = null, int? marT = null, ST_TextVerticalType? vert = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string attributeValue = null;

			string attributeName;
			if (anchor != null)
			{
				attributeName = "anchor";
				// GetEnumAttributeString gives the attribute text for the enum, the reverse of the
				// parse in Read.
				attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextAnchoringType>((ST_TextAnchoringType)anchor);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (anchorCtr != null)
			{
				attributeName = "anchorCtr";
				attributeValue = ST_OnOff.ToString((bool)anchorCtr);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (horzOverflow != null)
			{
				attributeName = "horzOverflow";
				attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextHorzOverflowType>((ST_TextHorzOverflowType)horzOverflow);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (marB != null)
			{
				attributeName = "marB";
				// Invariant output matches the invariant parse, so a margin of 45720 is written
				// back as "45720".
				attributeValue = ((int)marB).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (marL != null)
			{
				attributeName = "marL";
				attributeValue = ((int)marL).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (marR != null)
			{
				attributeName = "marR";
				attributeValue = ((int)marR).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (marT != null)
			{
				attributeName = "marT";
				attributeValue = ((int)marT).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (vert != null)
			{
				attributeName = "vert";
				attributeValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextVerticalType>((ST_TextVerticalType)vert);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
		}

		#region ISupportSetProperty

		
        #region SetProperty(ElementPropertyIds propId, object value)
        /// <summary>
        /// Sets the specified property value for the document element based on the specified property Id.
        /// </summary>
        /// <param name="propId">The id of the property.</param>
        /// <param name="value">The object value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // Each border id maps to one of the six line slots; a value of the wrong type
                // clears that slot to null.
                case ElementPropertyIds.Table_TableCellProperties_LnLeft:
                    LnL = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Table_TableCellProperties_LnRight:
                    LnR = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Table_TableCellProperties_LnTop:
                    LnT = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Table_TableCellProperties_LnBottom:
                    LnB = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Table_TableCellProperties_LnTlToBr:
                    LnTlToBr = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Table_TableCellProperties_LnBlToTr:
                    LnBlToTr = value as CT_LineProperties_DML;
                    break;
				case ElementPropertyIds.Table_TableCellProperties_Cell3d:
					Cell3D = value as CT_Cell3D;
                    break;
				case ElementPropertyIds.Table_TableCellProperties_Extensions:
					ExtLst = value as CT_OfficeArtExtensionList;
                    break;
                // Ids with no case here are passed to the lazily created fill group if it claims
                // them. Reaching this branch creates that group even when it does not claim the
                // id, and ids it rejects are dropped without error.
                default:
                    if (this.Group.HasProperty(propId))
                    {
                        this.Group.SetProperty(propId, value);
                        break;
                    }
                    break;
            }
        }

        #endregion //SetProperty(ElementPropertyIds propId, object value)


		#endregion ISupportSetProperty

		/// <summary>
		/// Returns the name of the class.
		/// </summary>
		public override string ToString()
		{
			Type t = this.GetType();

			if (t == null)
				return base.ToString();

			return t.Name;
		}
	}
}
