namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
	using System.Xml.Serialization;
	using System.Xml.Schema;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

	
	/// <summary>
	/// ECMA-376, Part 4, 21.1.3.15; Part 1, 5.1.9.15
	/// </summary>
	/// <remarks>
	///   <para>This element specifies that various common display options should be applied to the referenced table. Each of these specifies a different area or aspect of a table, all of which are formatted differently than their counterpart aspects are. When a consumer encounters this element, these table formats and styles are applied in addition to these options parsed here.</para>
	///   <para>Part 4, 21.1.3.15: complex type - a_CT_TableProperties &lt;------ Parent element `a:tblPr`</para>
	///   <para>Part 1, 5.1.9.15: complex type - CT_TableProperties &lt;------ Parent element `a:tblPr`</para>
	/// </remarks>
	[XmlType(AnonymousType=true, Namespace=XmlNamespaces.Presentationml)]
	[XmlRoot(Namespace=XmlNamespaces.Drawingml)]
	[Serializable()]
	internal class CT_TableProperties : ISupportSetProperty
	{
		//EG_FillProperties EG_FillProperties
		private System.Object itemField;
		//CT_OfficeArtExtensionList [0..1]
		private CT_OfficeArtExtensionList extLstField;
		/// <summary>
		/// Each flag stays null when its attribute is absent, so Write can tell "not stated" apart
		/// from an explicit false and leave the attribute out.
		/// </summary>
		private System.Nullable<bool> rtlField;
		private System.Nullable<bool> firstRowField;
		private System.Nullable<bool> firstColField;
		private System.Nullable<bool> lastRowField;
		private System.Nullable<bool> lastColField;
		private System.Nullable<bool> bandRowField;
		private System.Nullable<bool> bandColField;
		/// <summary>
		/// Created on first use by Group1, so a table that never touches fill properties holds no
		/// instance.
		/// </summary>
		private EG_FillProperties _group1;
		private EG_EffectProperties _group2;

		/// <summary>
		/// Gets or sets the item object of the table properties.
		/// </summary>
		public System.Object Item
		{
			get
			{
				return this.itemField;
			}
			set
			{
				this.itemField = value;
			}
		}

		/// <summary>
		/// This element specifies that a system of extensibility can be utilized with this area of the object model. See the XSD documentation for more details.
		/// </summary>
		/// <remarks>
		///   <para>Part 4, 21.1.3.15 : element - a_CT_TableProperties/a_ext_LstExt &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : element - CT_TableProperties/a_ext_LstExt &lt;------ This property</para>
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
		/// This specifies that a table should use right-to-left format, that is columns should appear in right-to-left instead of left-to-right order.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@rtl &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@rtl &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> Rtl
		{
			get
			{
				return this.rtlField;
			}
			set
			{
				this.rtlField = value;
			}
		}
		/// <summary>
		/// This specifies whether the 'first row' properties should be applied on the first row of the table.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@firstRow &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@firstRow &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> FirstRow
		{
			get
			{
				return this.firstRowField;
			}
			set
			{
				this.firstRowField = value;
			}
		}
		/// <summary>
		/// This specifies that a table should have the 'first column' properties applied to its first column.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@firstCol &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@firstCol &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> FirstCol
		{
			get
			{
				return this.firstColField;
			}
			set
			{
				this.firstColField = value;
			}
		}
		/// <summary>
		/// This specifies that a table should have the 'last row' properties applied to its last row.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@lastRow &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@lastRow &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> LastRow
		{
			get
			{
				return this.lastRowField;
			}
			set
			{
				this.lastRowField = value;
			}
		}
		/// <summary>
		/// This specifies that a table should have the 'last column' properties applied to its last column.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@lastCol &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@lastCol &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> LastCol
		{
			get
			{
				return this.lastColField;
			}
			set
			{
				this.lastColField = value;
			}
		}
		/// <summary>
		/// This specifies that a table should have the 'banded rows' properties applied to its banded rows.
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@bandRow &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@bandRow &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> BandRow
		{
			get
			{
				return this.bandRowField;
			}
			set
			{
				this.bandRowField = value;
			}
		}
		/// <summary>
		/// This specifies that a table should have banded columns table style properties applied to its banded columns. 
		/// </summary>
		/// <remarks>
		///   <para>The <c>default</c> attribute value is <c>false</c>.</para>
		///   <para>Part 4, 21.1.3.15 : attribute - a_CT_TableProperties/@bandCol &lt;------ This property</para>
		///   <para>Part 1, 5.1.9.15 : attribute - CT_TableProperties/@bandCol &lt;------ This property</para>
		/// </remarks>
		[XmlAttribute]
		public System.Nullable<bool> BandCol
		{
			get
			{
				return this.bandColField;
			}
			set
			{
				this.bandColField = value;
			}
		}


		/// <summary>
		/// These defaults are not applied by Read or Write; callers compare against them when
		/// deciding whether a value is worth writing.
		/// </summary>
		internal const bool DefaultBandCol = false;
		internal const bool DefaultBandRow = false;
		internal const bool DefaultLastCol = false;
		internal const bool DefaultLastRow = false;
		internal const bool DefaultFirstCol = false;
		internal const bool DefaultFirstRow = false;
		internal const bool DefaultRtl = false;

		/// <summary>
		/// Gets the <c>EG_FillProperties</c> object, which can represent a `choice` from the DrawingML Reference Guide.
		/// </summary>
		/// <remarks>
		///   <para>If the object isn't instantiated, it will be lazy-loaded when the getter is called.</para>
		/// </remarks>
		public EG_FillProperties Group1
		{
			get
			{
				// Lazy creation means reading Group1 never returns null, but it also means merely
				// reading it allocates an empty fill group.
				if (_group1 == null)
				{
					_group1 = new EG_FillProperties();
				}
				return _group1;
			}
		}

		/// <summary>
		/// Gets the <c>EG_EffectProperties</c> object, which can represent a `choice` from the DrawingML Reference Guide.
		/// </summary>
		/// <remarks>
		///   <para>If the object isn't instantiated, it will be lazy-loaded when the getter is called.</para>
		/// </remarks>
		public EG_EffectProperties Group2
		{
			// Same lazy rule as Group1: the getter always returns an instance, creating an empty
			// one the first time.
			get
			{
				if (_group2 == null)
				{
					_group2 = new EG_EffectProperties();
				}
				return _group2;
			}
		}


		/// <summary>
		/// Reads the seven flag attributes of the current element. Every output starts as null and
		/// is set only when its attribute appears, so an element with no attributes yields all
		/// nulls.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out bool? rtl, out bool? firstRow, out bool? firstCol, out bool? lastRow, out bool? lastCol, out bool? bandRow, out bool? bandCol)
		{
			rtl = null;
			firstRow = null;
			firstCol = null;
			lastRow = null;
			lastCol = null;
			bandRow = null;
			bandCol = null;

			
            foreach ( AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo name = attribute.AttributeName;

                // Matching uses the strict qualified name from the document manager, so an
                // attribute is recognised by its local name whatever prefix the file used.
                switch( name.GetStrictQualifiedName(partManager.DocumentManager) )
                {
				case "rtl":
					// ST_OnOff.ParseBool turns the on/off text into a bool; the result is stored
					// as a nullable so presence is kept.
					rtl = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "firstRow":
					firstRow = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "firstCol":
					firstCol = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "lastRow":
					lastRow = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "lastCol":
					lastCol = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "bandRow":
					bandRow = ST_OnOff.ParseBool(attribute.Value);
					break;
				case "bandCol":
					bandCol = ST_OnOff.ParseBool(attribute.Value);
					break;
				// Unknown attributes are skipped, so extra or extension attributes never stop the
				// read.
				default:
                        break;
                }
            }
		}

		/// <summary>
		/// Opens the element in the "a" namespace prefix and writes only the flags that are not
		/// null, so default arguments produce a bare element. The element is left open for the
		/// caller to add children and close.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, bool? bandCol = null, bool? bandRow = null, bool? firstCol = null, bool? firstRow = null, bool? lastCol = null, bool? lastRow = null, bool? rtl = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");

			string attributeValue = null;

			string attributeName;
			// Attribute order is bandCol, bandRow, firstCol, firstRow, lastCol, lastRow, rtl, and
			// it stays the same whatever order the arguments were read in.
			if (bandCol != null)
			{
				attributeName = "bandCol";
				// The cast is valid because the null check above guarantees a value.
				attributeValue = ST_OnOff.ToString((bool)bandCol);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (bandRow != null)
			{
				attributeName = "bandRow";
				attributeValue = ST_OnOff.ToString((bool)bandRow);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (firstCol != null)
			{
				attributeName = "firstCol";
				attributeValue = ST_OnOff.ToString((bool)firstCol);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (firstRow != null)
			{
				attributeName = "firstRow";
				attributeValue = ST_OnOff.ToString((bool)firstRow);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (lastCol != null)
			{
				attributeName = "lastCol";
				attributeValue = ST_OnOff.ToString((bool)lastCol);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (lastRow != null)
			{
				attributeName = "lastRow";
				attributeValue = ST_OnOff.ToString((bool)lastRow);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
			if (rtl != null)
			{
				attributeName = "rtl";
				attributeValue = ST_OnOff.ToString((bool)rtl);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
			}
		}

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

		#region ISupportSetProperty

		
		#region SetProperty(ElementPropertyIds propId, object value)
		/// <summary>
		/// Accepts every property id and does nothing with it, so fill, effect or extension
		/// children handed to this element are dropped here.
		/// </summary>
		void Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
        }

        #endregion //SetProperty(ElementPropertyIds propId, object value)


		#endregion ISupportSetProperty
	}
}
