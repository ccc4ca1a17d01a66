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
	/// ECMA-376, Part 4, 21.1.3.12; Part 1, 5.1.9.12
	/// </summary>
	/// <remarks>
	///   <para>This element specifies the width of a column within a table. All cells within that grid column utilize these properties for display. This allows for grid widths to conform to the desired appearance expected when the table is displayed.</para>
	///   <para>Part 4, 21.1.3.12: complex type - CT_TableCol &lt;------ Parent element `a:gridCol`</para>
	///   <para>Part 1, 5.1.9.12: complex type - CT_TableCol &lt;------ Parent element `a:gridCol`</para>
	/// </remarks>
	[XmlType(AnonymousType=true, Namespace=XmlNamespaces.Presentationml)]
	[XmlRoot(Namespace=XmlNamespaces.Drawingml)]
	[Serializable()]
	internal class CT_TableCol : ISupportSetProperty
	{
		//CT_OfficeArtExtensionList [0..1]
		private CT_OfficeArtExtensionList extLstField;
		//this attribute has no default value
		private long wField;

		/// <summary>
		/// This element specifies that a system of extensibility can be utilized with this area of the object model. See the XSD documentation for more details.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.12 : element - a_CT_TableCol/a_ext_LstExt &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.12 : element - CT_TableCol/a_ext_LstExt &lt;------ This property</para>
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
		/// Specifies the width of the grid column with which this cell is associated. In addition to the column’s width, this value also specifies the width for every other cell in its associated table column.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.12 : attribute - a_CT_TableCol/@w &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.12 : attribute - CT_TableCol/@w &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public long W
		{
			get
			{
				return this.wField;
			}
			set
			{
				this.wField = value;
			}
		}


		/// <summary>
		/// Reads the column width. The result is 0 when w is missing, so a missing width cannot be
		/// told apart from a width of zero.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out long w)
		{
			w = 0;

			 foreach ( AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes )
			 {
				QualifiedNameInfo name = attribute.AttributeName;

				string strictName = name.GetStrictQualifiedName(partManager.DocumentManager);
				switch( strictName )
				{
				case "w":
					// Parsed with the invariant culture so the digits read the same on any machine
					// locale; a non-numeric or out-of-range value throws FormatException or
					// OverflowException.
					w = Int64.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
					default:
					break;
				}
			}
		}
		
		/// <summary>
		/// Always writes w, even when it is 0, because the width has no default here. The element
		/// is opened but not closed; the caller owns closing it.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, long w)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string attributeValue = null;

			string attributeName;
			attributeName = "w";
			// Invariant formatting matches the invariant parse in Read, so a width such as 914400
			// round-trips as "914400" on any locale.
			attributeValue = w.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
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
            // Only the column extensions id is handled; any other id is silently ignored.
            switch (propId)
            {
                case ElementPropertyIds.Table_TableColumn_Extensions:
					ExtLst = value as CT_OfficeArtExtensionList;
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
