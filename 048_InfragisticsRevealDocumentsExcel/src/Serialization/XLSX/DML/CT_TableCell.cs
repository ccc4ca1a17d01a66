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
	/// ECMA-376, Part 4, 21.1.3.14; Part 1, 5.1.9.14
	/// </summary>
	/// <remarks>
	///   <para>This element specifies a single cell within a table. A cell refers to the intersection of a particular row and a particular column. In the best case scenario, a single cell is defined by the intersection of a row and a column. However, in the case of merged cells, a particular cell could span multiple rows and columns within a given table. A particular cell’s merge properties are specified by the merge related attributes on this element.</para>
	///   <para>Part 4, 21.1.3.14: complex type - a_CT_TableCell &lt;------ Parent element `a:tc`</para>
	///   <para>Part 1, 5.1.9.14: complex type - CT_TableCell &lt;------ Parent element `a:tc`</para>
	/// </remarks>
	[XmlType(AnonymousType=true, Namespace=XmlNamespaces.Presentationml)]
	[XmlRoot(Namespace=XmlNamespaces.Drawingml)]
	[Serializable()]
	internal class CT_TableCell : ISupportSetProperty
	{
		//CT_TextBody [0..1]
		private CT_TextBody_DML txBodyField;
		//CT_TableCellProperties [0..1]
		private CT_TableCellProperties tcPrField;
		//CT_OfficeArtExtensionList [0..1]
		private CT_OfficeArtExtensionList extLstField;
		/// <summary>
		/// Spans and merges are nullable so an absent attribute is kept distinct from the defaults
		/// of 1 and false below.
		/// </summary>
		private System.Nullable<int> rowSpanField;
		private System.Nullable<int> gridSpanField;
		private System.Nullable<bool> hMergeField;
		private System.Nullable<bool> vMergeField;
		/// <summary>
		/// Specifies how many rows of the referenced table that this particular table cell spans when it is displayed.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>1</c>.</para>
		///   <para>Part 4, 21.1.3.14 : attribute - a_CT_TableCell/@rowSpan &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : attribute - CT_TableCell/@rowSpan &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> RowSpan
		{
			get
			{
				return this.rowSpanField;
			}
			set
			{
				this.rowSpanField = value;
			}
		}
		/// <summary>
		/// Specifies how many columns of the referenced table that this particular table cell spans when it is displayed. 
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>1</c>.</para>
		///   <para>Part 4, 21.1.3.14 : attribute - a_CT_TableCell/@gridSpan &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : attribute - CT_TableCell/@gridSpan &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<int> GridSpan
		{
			get
			{
				return this.gridSpanField;
			}
			set
			{
				this.gridSpanField = value;
			}
		}
		/// <summary>
		/// Specifies whether the current table cell is merged with the cell to its left when the table is displayed. If the current table cell is merged with the cell to its left, then the current cell uses the shared borders and properties from the cell to its left and its residing column.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.14 : attribute - a_CT_TableCell/@hMerge &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : attribute - CT_TableCell/@hMerge &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> HMerge
		{
			get
			{
				return this.hMergeField;
			}
			set
			{
				this.hMergeField = value;
			}
		}
		/// <summary>
		/// Specifies whether the current table cell is merged with the cell above it when the table is displayed. If the current table cell is merged with the cell above, then the current cell uses the shared borders and properties from the cell above and its residing row. 
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.14 : attribute - a_CT_TableCell/@vMerge &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : attribute - CT_TableCell/@vMerge &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> VMerge
		{
			get
			{
				return this.vMergeField;
			}
			set
			{
				this.vMergeField = value;
			}
		}


		/// <summary>
		/// Not applied by Read; an absent rowSpan stays null rather than becoming DefaultRowSpan,
		/// so callers must substitute 1 themselves.
		/// </summary>
		internal const bool DefaultVMerge = false;
		internal const bool DefaultHMerge = false;
		internal const int DefaultGridSpan = 1;
		internal const int DefaultRowSpan = 1;


		/// <summary>
		/// This element specifies the presence of text within a particular interactive widget display in a presentation. This element also specifies the formatting, alignment, anchoring, height, width, and margins of the text contained within this text body. 
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.14 : element - a_CT_TableCell/a_txBody &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : element - CT_TableCell/a_txBody &lt;------ This property</para>
		/// </remarks>
		public CT_TextBody_DML TxBody
		{
			get
			{
				return this.txBodyField;
			}
			set
			{
				this.txBodyField = value;
			}
		}

		/// <summary>
		/// This element contains all the visual properties that are to be applied to the contents of a particular table cell. These table cell properties specify visual behavior and formatting for a given table cell, independent of the overall table properties expressed earlier within the object model. These properties have a higher priority when being applied to a particular cell within a given table, since they are attempting to specify the properties for a particular element. This allows for a narrower specification of overrides (in the case where there are any being specified).
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.14 : element - a_CT_TableCell/a_tcPr &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : element - CT_TableCell/a_tcPr &lt;------ This property</para>
		/// </remarks>
		public CT_TableCellProperties TcPr
		{
			get
			{
				return this.tcPrField;
			}
			set
			{
				this.tcPrField = value;
			}
		}

		/// <summary>
		/// This element specifies that a system of extensibility can be utilized with this area of the object model. See the XSD documentation for more details.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.14 : element - a_CT_TableCell/a_ext_LstExt &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.14 : element - CT_TableCell/a_ext_LstExt &lt;------ This property</para>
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
		/// Reads span and merge attributes. Each output is null unless its attribute is present, so
		/// a plain cell gives four nulls.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out int? rowSpan, out int? gridSpan, out bool? hMerge, out bool? vMerge)
		{
			rowSpan = null;
			gridSpan = null;
			hMerge = null;
			vMerge = null;

			
            foreach ( AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo name = attribute.AttributeName;

                switch( name.GetStrictQualifiedName(partManager.DocumentManager) )
                {
				case "rowSpan":
					// Invariant parse; no range check is made, so a zero or negative span is
					// passed on as read.
					rowSpan = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "gridSpan":
					// Same rule as rowSpan: any int is accepted, and non-numeric text throws.
					gridSpan = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
				case "hMerge":
					hMerge = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "vMerge":
					vMerge = ST_OnOff.ParseBool(attribute.Value);
					break;
				default:
                        break;
                }
            }
		}

		/// <summary>
		/// Writes only the non-null values, in the fixed order gridSpan, hMerge, rowSpan, vMerge,
		/// and leaves the element open for the text body and cell properties.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, int? gridSpan = null, bool? hMerge = null, int? rowSpan = null, bool? vMerge = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string attributeValue = null;

			string attributeName;
			if (gridSpan != null)
			{
				attributeName = "gridSpan";
				// Invariant culture keeps the number free of locale group separators; for example
				// a span of 3 is written as "3".
				attributeValue = ((int)gridSpan).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (hMerge != null)
			{
				attributeName = "hMerge";
				attributeValue = ST_OnOff.ToString((bool)hMerge);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (rowSpan != null)
			{
				attributeName = "rowSpan";
				attributeValue = ((int)rowSpan).ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (vMerge != null)
			{
				attributeName = "vMerge";
				attributeValue = ST_OnOff.ToString((bool)vMerge);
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
            // Each case replaces the current child. An argument of the wrong type is stored as
            // null through the "as" cast instead of throwing.
            switch (propId)
            {
                case ElementPropertyIds.Table_TableCell_TableCellProperties:
                    TcPr = value as CT_TableCellProperties;
                    break;
				case ElementPropertyIds.Table_TableCell_Extensions:
					ExtLst = value as CT_OfficeArtExtensionList;
                    break;
				case ElementPropertyIds.Table_TableCell_TextBody:
					TxBody = value as CT_TextBody_DML;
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
