namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
	using System.Xml.Serialization;
	using System.Xml.Schema;
	using System.Collections.Generic;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using System.Globalization;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

	
	/// <summary>
	/// ECMA-376, Part 4, 21.1.3.13; Part 1, 5.1.9.13
	/// </summary>
	/// <remarks>
	///   <para>This element specifies a row of a table, with the cells it holds and its height.</para>
	///   <para>Part 4, 21.1.3.13: complex type - a_CT_TableRow &lt;------ Parent element `a:tr`</para>
	///   <para>Part 1, 5.1.9.13: complex type - CT_TableRow &lt;------ Parent element `a:tr`</para>
	/// </remarks>
	[XmlType(AnonymousType=true, Namespace=XmlNamespaces.Presentationml)]
	[XmlRoot(Namespace=XmlNamespaces.Drawingml)]
	[Serializable()]
	internal class CT_TableRow : ISupportSetProperty
	{
		//CT_TableCell [0..*]
		private List<CT_TableCell> tcField;
		//CT_OfficeArtExtensionList [0..1]
		private CT_OfficeArtExtensionList extLstField;
		//this attribute has no default value
		private long hField;

		/// <summary>
		/// This element defines the set of cells that are associated with this table row. Each element within this table row corresponds to particular grid column in the grid collection for this table.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.13 : element - a_CT_TableRow/a_tc &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.13 : element - CT_TableRow/a_tc &lt;------ This property</para>
		/// </remarks>
		public List<CT_TableCell> Tc
		{
			get
			{
				return this.tcField;
			}
			set
			{
				this.tcField = value;
			}
		}

		/// <summary>
		/// This element specifies that a system of extensibility can be utilized with this area of the object model. See the XSD documentation for more details.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.13 : element - a_CT_TableRow/a_ext_LstExt &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.13 : element - CT_TableRow/a_ext_LstExt &lt;------ This property</para>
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
		/// Specifies the height of the table row.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.13 : attribute - a_CT_TableRow/@h &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.13 : attribute - CT_TableRow/@h &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public long H
		{
			get
			{
				return this.hField;
			}
			set
			{
				this.hField = value;
			}
		}


		/// <summary>
		/// Reads the row height. A missing h leaves 0, the same value as an explicit zero height.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out long h)
		{
			h = 0;

			 foreach ( AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes )
			 {
				QualifiedNameInfo name = attribute.AttributeName;

				string strictName = name.GetStrictQualifiedName(partManager.DocumentManager);
				switch( strictName )
				{
				case "h":
					// Invariant parse; non-numeric text throws FormatException and values beyond a
					// long throw OverflowException.
					h = Int64.Parse(attribute.Value, CultureInfo.InvariantCulture);
					break;
					default:
					break;
				}
			}
		}
		
		/// <summary>
		/// Always writes h, including 0, and leaves the element open so the caller can write the
		/// cells before closing it.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, long h)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string attributeValue = null;

			string attributeName;
			attributeName = "h";
			attributeValue = h.ToString(CultureInfo.InvariantCulture);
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
            switch (propId)
            {
                // Tc is created on the first cell if it was never assigned a list. A value
                // that is not a CT_TableCell is added as null through the "as" cast.
                case ElementPropertyIds.Table_TableCell:
                    if (Tc == null)
                        Tc = new List<CT_TableCell>();
                    Tc.Add(value as CT_TableCell);
                    break;
                case ElementPropertyIds.Table_TableRow_Extensions:
					// A wrong type becomes null through "as" and replaces any list already set.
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
