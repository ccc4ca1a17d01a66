/*
 * In-memory models for DrawingML chart elements: the content shared by line-chart groups, the
 * chart-space root, and the print settings made of page setup, page margins and header/footer.
 * Container objects are filled one child at a time through SetProperty, which switches on an
 * ElementPropertyIds value and casts the incoming object with `as`. The page setup, margin and
 * header/footer classes also have static Read methods, which parse attributes of the element the
 * part manager's read manager is currently on and return the values through out parameters. Their
 * static Write methods open an element with the "c" prefix and write attributes.
 * EG_LineChartShared.Save writes its children in a fixed sequence through DMLChartExtensions.Save.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.FormatDefinitionManagers;
using System.Globalization;
using System.ComponentModel.Design.Serialization;
using Infragistics.Reveal.Documents.Core;
using System.Xml.Schema;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	#region EG_LineChartShared

	/// <summary>
	/// Holds the child elements of a line-chart group: grouping, varyColors, any number of series,
	/// data labels and drop lines. The constructor creates the series list, so Save and SetProperty
	/// can use Ser without a null check. Every other member stays null until it is set.
	/// </summary>
	internal class EG_LineChartShared
	{
		#region Constructor

		public EG_LineChartShared()
        {
            this.Ser = new List<CT_LineSer>();
        }

		#endregion //Constructor	
    
		#region Properties

		public CT_Grouping Grouping { get; set; }
		public CT_Boolean VaryColors { get; set; }
		/// <summary>
		/// The private setter keeps the list created in the constructor. Series are only added
		/// through Ser.Add, so they build up in the order they arrive.
		/// </summary>
		public List<CT_LineSer> Ser { get; private set; }
		public CT_DLbls DLbls { get; set; }
		public CT_ChartLines DropLines { get; set; }

		#endregion //Properties

		#region Methods

		#region Save
		/// <summary>
		/// Writes each child that is set, in the sequence grouping, varyColors, ser, dLbls,
		/// dropLines. That sequence sets the order of elements in the output, so reordering these
		/// blocks changes the XML that is produced. Null members are skipped without writing
		/// anything. VaryColors is written through its own instance Save, with the "c" prefix
		/// passed explicitly. The other children go through DMLChartExtensions.Save with a
		/// namespace-qualified element name.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Grouping != null)
				DMLChartExtensions.Save(this.Grouping, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/grouping");

			if (this.VaryColors != null)
				this.VaryColors.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c");

			// One element is written per series, in list order. An empty list writes no ser
			// elements.
			foreach (CT_LineSer x in this.Ser)
				DMLChartExtensions.Save(x, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");

			if (this.DLbls != null)
				DMLChartExtensions.Save(this.DLbls, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (this.DropLines != null)
				DMLChartExtensions.Save(this.DropLines, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dropLines");

			return;
		}
		#endregion //Save

		#region SetProperty
		/// <summary>
		/// Routes one parsed child to its member. Because each case uses `as`, a value of the wrong
		/// type is stored as null. For ser, such a value is appended to Ser as a null entry rather
		/// than being dropped. Ids not listed here are ignored without error.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.grouping:
					this.Grouping = value as CT_Grouping;
					return;
				case ElementPropertyIds.varyColors:
					this.VaryColors = value as CT_Boolean;
					return;
				// Series are appended rather than assigned, so a group with three ser elements
				// ends up with three entries.
				case ElementPropertyIds.ser:
					this.Ser.Add(value as CT_LineSer);
					return;
				case ElementPropertyIds.dLbls:
					this.DLbls = value as CT_DLbls;
					return;
				case ElementPropertyIds.dropLines:
					this.DropLines = value as CT_ChartLines;
					return;
			}
		}
		#endregion //SetProperty

		#region HasProperty
		/// <summary>
		/// Returns true for exactly the five ids that SetProperty handles, and false for every
		/// other id. If a case is added to or removed from SetProperty, it has to change here too,
		/// or the two methods will disagree about which children this object accepts.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.grouping:
				case ElementPropertyIds.varyColors:
				case ElementPropertyIds.ser:
				case ElementPropertyIds.dLbls:
				case ElementPropertyIds.dropLines:
					return true;
			} // switch

			return false;
		}
		#endregion //HasProperty

		#endregion //Methods
	}

	#endregion //EG_LineChartShared

	#region CT_ChartSpace

	/// <summary>
	/// Root model of a chart part. Each member is a plain settable reference that stays null until
	/// SetProperty or a caller assigns it. The only value kept apart from the XML children is
	/// Excel2007ChartData.
	/// </summary>
	internal class CT_ChartSpace : ISupportSetProperty
	{

		#region Constructor

		public CT_ChartSpace()
        {
        }

		#endregion //Constructor

		#region Properties

		/// <summary>
		/// Each backing field below stores whatever its property was given, with no validation or
		/// defaulting.
		/// </summary>
		private CT_Boolean date1904Field;
		/// <remarks/>
		public CT_Boolean Date1904
		{
			get
			{
				return this.date1904Field;
			}
			set
			{
				this.date1904Field = value;
			}
		}

		private CT_TextLanguageID langField;

		/// <remarks/>
		public CT_TextLanguageID Lang
		{
			get
			{
				return this.langField;
			}
			set
			{
				this.langField = value;
			}
		}

		private CT_Boolean roundedCornersField;

		/// <remarks/>
		public CT_Boolean RoundedCorners
		{
			get
			{
				return this.roundedCornersField;
			}
			set
			{
				this.roundedCornersField = value;
			}
		}

		private CT_Style styleField;

		/// <remarks/>
		public CT_Style Style
		{
			get
			{
				return this.styleField;
			}
			set
			{
				this.styleField = value;
			}
		}

		private CT_ColorMapping clrMapOvrField;

		/// <remarks/>
		public CT_ColorMapping ClrMapOvr
		{
			get
			{
				return this.clrMapOvrField;
			}
			set
			{
				this.clrMapOvrField = value;
			}
		}

		private CT_PivotSource pivotSourceField;

		/// <remarks/>
		public CT_PivotSource PivotSource
		{
			get
			{
				return this.pivotSourceField;
			}
			set
			{
				this.pivotSourceField = value;
			}
		}

		private CT_Protection protectionField;

		/// <remarks/>
		public CT_Protection Protection
		{
			get
			{
				return this.protectionField;
			}
			set
			{
				this.protectionField = value;
			}
		}

		private CT_Chart chartField;

		/// <remarks/>
		public CT_Chart Chart
		{
			get
			{
				return this.chartField;
			}
			set
			{
				this.chartField = value;
			}
		}

		private CT_ShapeProperties_DML spPrField;

		/// <remarks/>
		public CT_ShapeProperties_DML SpPr
		{
			get
			{
				return this.spPrField;
			}
			set
			{
				this.spPrField = value;
			}
		}

		private CT_TextBody_DML txPrField;

		/// <remarks/>
		public CT_TextBody_DML TxPr
		{
			get
			{
				return this.txPrField;
			}
			set
			{
				this.txPrField = value;
			}
		}

		private CT_ExternalData externalDataField;

		/// <remarks/>
		public CT_ExternalData ExternalData
		{
			get
			{
				return this.externalDataField;
			}
			set
			{
				this.externalDataField = value;
			}
		}

		private CT_PrintSettings printSettingsField;

		/// <remarks/>
		public CT_PrintSettings PrintSettings
		{
			get
			{
				return this.printSettingsField;
			}
			set
			{
				this.printSettingsField = value;
			}
		}

		private CT_RelId userShapesField;

		/// <remarks/>
		public CT_RelId UserShapes
		{
			get
			{
				return this.userShapesField;
			}
			set
			{
				this.userShapesField = value;
			}
		}

		/// <summary>
		/// The extension list is held as a List&lt;CT_Extension&gt;, unlike the single-object
		/// members around it.
		/// </summary>
		private List<CT_Extension> extLstField;

		/// <remarks/>
		public List<CT_Extension> ExtLst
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

		#endregion //Properties

		#region Methods

		#region SetProperty
		/// <summary>
		/// Assigns one parsed child of the chart space by id. Ids without a case are ignored. A
		/// value of the wrong type becomes null through `as` and so clears the member.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.date1904:
					this.Date1904 = value as CT_Boolean;
					return;
				case ElementPropertyIds.lang:
					this.Lang = value as CT_TextLanguageID;
					return;
				case ElementPropertyIds.roundedCorners:
					this.RoundedCorners = value as CT_Boolean;
					return;
				case ElementPropertyIds.style:
					this.Style = value as CT_Style;
					return;
				case ElementPropertyIds.clrMapOvr:
					this.ClrMapOvr = value as CT_ColorMapping;
					return;
				case ElementPropertyIds.pivotSource:
					this.PivotSource = value as CT_PivotSource;
					return;
				case ElementPropertyIds.protection:
					this.Protection = value as CT_Protection;
					return;
				case ElementPropertyIds.chart:
					this.Chart = value as CT_Chart;
					return;
				case ElementPropertyIds.spPr:
					this.SpPr = value as CT_ShapeProperties_DML;
					return;
				case ElementPropertyIds.txPr:
					this.TxPr = value as CT_TextBody_DML;
					return;
				case ElementPropertyIds.externalData:
					this.ExternalData = value as CT_ExternalData;
					return;
				case ElementPropertyIds.printSettings:
					this.PrintSettings = value as CT_PrintSettings;
					return;
				case ElementPropertyIds.userShapes:
					this.UserShapes = value as CT_RelId;
					return;
				case ElementPropertyIds.extLst:
					// Unlike the other cases, the value is first taken as CT_ExtensionList and
					// then cast to List<CT_Extension>, the type that ExtLst stores.
					this.ExtLst = (List<CT_Extension>)(value as CT_ExtensionList);
					return;
			}
		}
		#endregion //SetProperty

		#region ToString
		/// <summary>
		/// Returns the simple name of the runtime type, for example "CT_ChartSpace". GetType on an
		/// instance does not return null, so the base.ToString branch is not taken.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion //ToString

		#endregion //Methods

		#region Excel2007ChartData
		/// <summary>
		/// SetProperty has no case for this value, so it is only ever set through this property
		/// directly.
		/// </summary>
		public Excel2007ChartData Excel2007ChartData { get; set; }
		#endregion Excel2007ChartData

	}

	#endregion //CT_ChartSpace

	#region CT_PageSetup_Chart

	/// <summary>
	/// Page setup attributes of a chart's print settings. Every property is nullable, so an
	/// attribute that was absent stays distinct from one set to its default. Read and Write are
	/// static and exchange values through parameters; they never touch the instance properties.
	/// </summary>
	internal class CT_PageSetup_Chart
    {
        #region Constants

        //PageSetup settings
        internal const uint DefaultCopies = 1;
        /// <summary>
        /// Neither Read nor Write in this class uses these constants. Read leaves an absent
        /// attribute null instead of substituting a default, and Write emits only the arguments
        /// that are non-null.
        /// </summary>
        internal const int DefaultVerticalDpi = 600;
        internal const int DefaultHorizontalDpi = 600;
        internal const bool DefaultUseFirstPageNumber = false;
        internal const bool DefaultDraft = false;
        internal const bool DefaultBlackAndWhite = false;
        internal const ST_PageSetupOrientation DefaultOrientation = ST_PageSetupOrientation.@default;
        internal const uint DefaultFirstPageNumber = 1;
        internal const uint DefaultPaperSize = 1;

        #endregion //Constants

        #region Constructor

        public CT_PageSetup_Chart()
        {
        }
        #endregion //Constructor

        #region Properties

        /// <summary>
        /// Null here means the attribute was not given.
        /// </summary>
        private uint? paperSizeField;

        /// <remarks/>
        public uint? PaperSize
        {
            get
            {
                return this.paperSizeField;
            }
            set
            {
                this.paperSizeField = value;
            }
        }

        private uint? firstPageNumberField;

        /// <remarks/>
        public uint? FirstPageNumber
        {
            get
            {
                return this.firstPageNumberField;
            }
            set
            {
                this.firstPageNumberField = value;
            }
        }

        private ST_PageSetupOrientation? orientationField;

        /// <remarks/>
        public ST_PageSetupOrientation? Orientation
        {
            get
            {
                return this.orientationField;
            }
            set
            {
                this.orientationField = value;
            }
        }

        private bool? blackAndWhiteField;

        /// <remarks/>
        public bool? BlackAndWhite
        {
            get
            {
                return this.blackAndWhiteField;
            }
            set
            {
                this.blackAndWhiteField = value;
            }
        }

        private bool? draftField;

        /// <remarks/>
        public bool? Draft
        {
            get
            {
                return this.draftField;
            }
            set
            {
                this.draftField = value;
            }
        }

        private bool? useFirstPageNumberField;

        /// <remarks/>
        public bool? UseFirstPageNumber
        {
            get
            {
                return this.useFirstPageNumberField;
            }
            set
            {
                this.useFirstPageNumberField = value;
            }
        }

        private int? horizontalDpiField;

        /// <remarks/>
        public int? HorizontalDpi
        {
            get
            {
                return this.horizontalDpiField;
            }
            set
            {
                this.horizontalDpiField = value;
            }
        }

        private int? verticalDpiField;

        /// <remarks/>
        public int? VerticalDpi
        {
            get
            {
                return this.verticalDpiField;
            }
            set
            {
                this.verticalDpiField = value;
            }
        }

        private uint? copiesField;

        /// <remarks/>
        public uint? Copies
        {
            get
            {
                return this.copiesField;
            }
            set
            {
                this.copiesField = value;
            }
        }

        #endregion //Properties

        #region Methods

        #region Read
        /// <summary>
        /// Clears all nine out values to null first, so an attribute missing from the element comes
        /// back as null. It then walks the current element's attributes and switches on each
        /// attribute's strict qualified name. Names that match no case are skipped. Numeric values
        /// are parsed with the invariant culture. A value that does not parse throws from
        /// uint.Parse or Int32.Parse, and the remaining attributes are then not read.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out uint? paperSize, out uint? firstPageNumber, out ST_PageSetupOrientation? orientation, out bool? blackAndWhite, out bool? draft, out bool? useFirstPageNumber, out int? horizontalDpi, out int? verticalDpi, out uint? copies)
        {
            paperSize = null;
            firstPageNumber = null;
            orientation = null;
            blackAndWhite = null;
            draft = null;
            useFirstPageNumber = null;
            horizontalDpi = null;
            verticalDpi = null;
            copies = null;

            foreach (AttributeValue curAttr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo curAttrInfo = curAttr.AttributeName;
                // Attributes are matched on the name returned by GetStrictQualifiedName for the
                // part manager's DocumentManager, not on the raw attribute text.
                switch (curAttrInfo.GetStrictQualifiedName(((PartManagerBase)partManager).DocumentManager))
                {
                    case "paperSize":
                        // uint.Parse does not accept negative values. For example, paperSize="-1"
                        // throws OverflowException instead of being stored.
                        paperSize = uint.Parse(curAttr.Value, CultureInfo.InvariantCulture);
                        break;
                    case "firstPageNumber":
                        firstPageNumber = uint.Parse(curAttr.Value, CultureInfo.InvariantCulture);
                        break;
                    case "orientation":
                        // Orientation is converted by the shared enum helper, which is passed
                        // ST_PageSetupOrientation.@default as its second argument.
                        orientation = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PageSetupOrientation>(curAttr.Value, ST_PageSetupOrientation.@default);
                        break;
                    case "blackAndWhite":
                        // The three on/off flags share one parser, ST_OnOff.ParseBool, so they all
                        // accept the same set of boolean spellings.
                        blackAndWhite = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
                        break;
                    case "draft":
                        draft = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
                        break;
                    case "useFirstPageNumber":
                        useFirstPageNumber = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
                        break;
                    case "horizontalDpi":
                        // The DPI values are parsed as signed Int32, unlike the unsigned paper
                        // size, page number and copies.
                        horizontalDpi = Int32.Parse(curAttr.Value, CultureInfo.InvariantCulture);
                        break;
                    case "verticalDpi":
                        verticalDpi = Int32.Parse(curAttr.Value, CultureInfo.InvariantCulture);
                        break;
                    case "copies":
                        copies = uint.Parse(curAttr.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Every optional argument defaults to null, and only the non-null ones are written as
        /// attributes. For example, calling Write(pm, "pageSetup", copies: 2, paperSize: 9)
        /// produces an element with just copies="2" and paperSize="9". Attributes come out in the
        /// order of the blocks below, not the order arguments are named at the call site. This
        /// method writes no end element.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? blackAndWhite = null, uint? copies = null, bool? draft = null, uint? firstPageNumber = null, int? horizontalDpi = null, ST_PageSetupOrientation? orientation = null, uint? paperSize = null, bool? useFirstPageNumber = null, int? verticalDpi = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "c");
            // name and outValue are scratch variables reused for each attribute in turn.
            string outValue = null;
            string name = null;
            if (blackAndWhite != null)
            {
                name = "blackAndWhite";
                // Booleans are converted back to text with ST_OnOff.ToString, the counterpart of
                // the ParseBool call that Read uses.
                outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(blackAndWhite.Value);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (copies != null)
            {
                name = "copies";
                // Integers are formatted with the invariant culture, so the digits do not depend
                // on the current thread's culture.
                outValue = copies.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (draft != null)
            {
                name = "draft";
                outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(draft.Value);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (firstPageNumber != null)
            {
                name = "firstPageNumber";
                outValue = firstPageNumber.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (horizontalDpi != null)
            {
                name = "horizontalDpi";
                outValue = horizontalDpi.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (orientation != null)
            {
                name = "orientation";
                // The enum is turned into its attribute text by GetEnumAttributeString, the
                // writing counterpart of ParseAttributeEnumValue in Read.
                outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(orientation.Value);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (paperSize != null)
            {
                name = "paperSize";
                outValue = paperSize.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (useFirstPageNumber != null)
            {
                name = "useFirstPageNumber";
                outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(useFirstPageNumber.Value);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
            if (verticalDpi != null)
            {
                name = "verticalDpi";
                outValue = verticalDpi.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(name, outValue);
            }
        }
        #endregion //Write

        #region ToString
        /// <summary>
        /// Returns the simple name of the runtime type, "CT_PageSetup_Chart".
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion //ToString

        #endregion //Methods
    }

	#endregion //CT_PageSetup_Chart

	#region CT_PageMargins_Chart

	/// <summary>
	/// The six page margin values of a chart's print settings, stored as non-nullable doubles. An
	/// attribute that is missing and one written as 0 therefore look the same once read.
	/// </summary>
	internal class CT_PageMargins_Chart
	{
		#region Properties

		private double lField;
		/// <remarks/>
		public double L
		{
			get
			{
				return this.lField;
			}
			set
			{
				this.lField = value;
			}
		}

		private double rField;

		/// <remarks/>
		public double R
		{
			get
			{
				return this.rField;
			}
			set
			{
				this.rField = value;
			}
		}

		private double tField;

		/// <remarks/>
		public double T
		{
			get
			{
				return this.tField;
			}
			set
			{
				this.tField = value;
			}
		}

		private double bField;

		/// <remarks/>
		public double B
		{
			get
			{
				return this.bField;
			}
			set
			{
				this.bField = value;
			}
		}

		private double headerField;

		/// <remarks/>
		public double Header
		{
			get
			{
				return this.headerField;
			}
			set
			{
				this.headerField = value;
			}
		}

		private double footerField;

		/// <remarks/>
		public double Footer
		{
			get
			{
				return this.footerField;
			}
			set
			{
				this.footerField = value;
			}
		}
		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Convenience overload that runs the out-parameter Read below and copies its six results
		/// into a new instance. It always returns an object, even when the element carries none of
		/// the attributes.
		/// </summary>
		internal static CT_PageMargins_Chart Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			double l = default;
			double r = default;
			double t = default;
			double b = default;
			double header = default;
			double footer = default;

			CT_PageMargins_Chart.Read(partManager, out l, out r, out t, out b, out header, out footer);

			return new CT_PageMargins_Chart()
			{
				B = b,
				Footer = footer,
				Header = header,
				L = l,
				R = r,
				T = t
			};
		}

		/// <summary>
		/// Sets all six outputs to 0.0, then overwrites each one whose attribute appears on the
		/// current element. Each value is parsed with double.Parse and the invariant culture, so
		/// "0.75" reads as 0.75 whatever the thread culture is. A comma is treated as a group
		/// separator here, so "0,75" parses as 75. Text that is not a number throws a
		/// FormatException.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out double l, out double r, out double t, out double b, out double header, out double footer)
		{
			l = default;
			r = default;
			t = default;
			b = default;
			header = default;
			footer = default;

			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue curAttr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo curAttrInfo = curAttr.AttributeName;
				switch (curAttrInfo.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager))
				{
					case "l":
						l = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
					case "r":
						r = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
					case "t":
						t = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
					case "b":
						b = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
					case "header":
						header = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
					case "footer":
						footer = double.Parse(curAttr.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
		#endregion //Read

		#region Write
		/// <summary>
		/// Writes all six attributes every time, including values of 0, in the order b, footer,
		/// header, l, r, t. The "R" round-trip format with the invariant culture means Read gets
		/// back the same double. For example, 0.7 is written as "0.7" and 0.3 as "0.3". The element
		/// is opened here but not ended.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, double b, double footer, double header, double l, double r, double t)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");
			string outValue = null;
			string name = null;

			name = "b";
			outValue = b.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "footer";
			outValue = footer.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "header";
			outValue = header.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "l";
			outValue = l.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "r";
			outValue = r.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "t";
			outValue = t.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);
		}
		#endregion //Write

		#region ToString
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion //ToString

		#endregion //Methods
	}

	#endregion //CT_PageMargins_Chart

	#region CT_HeaderFooter_Chart

	/// <summary>
	/// Header and footer settings of a chart's print settings. The three layout flags are read and
	/// written as attributes by the static Read and Write. The six header and footer strings are
	/// assigned through SetProperty.
	/// </summary>
	internal class CT_HeaderFooter_Chart : ISupportSetProperty
	{
	    #region Constants

	    /// <summary>
	    /// Read starts from these constants. Only alignWithMargins defaults to true.
	    /// </summary>
	    internal const bool DefaultDifferentFirst = false;
	    internal const bool DefaultDifferentOddEven = false;
	    internal const bool DefaultAlignWithMargins = true;

	    #endregion //Constants

		#region Constructor
		public CT_HeaderFooter_Chart()
        {
        }
		#endregion //Constructor

		#region Properties
		private string oddHeaderField;
		/// <remarks/>
		public string OddHeader
		{
			get
			{
				return this.oddHeaderField;
			}
			set
			{
				this.oddHeaderField = value;
			}
		}

		private string oddFooterField;

		/// <remarks/>
		public string OddFooter
		{
			get
			{
				return this.oddFooterField;
			}
			set
			{
				this.oddFooterField = value;
			}
		}

		private string evenHeaderField;

		/// <remarks/>
		public string EvenHeader
		{
			get
			{
				return this.evenHeaderField;
			}
			set
			{
				this.evenHeaderField = value;
			}
		}

		private string evenFooterField;

		/// <remarks/>
		public string EvenFooter
		{
			get
			{
				return this.evenFooterField;
			}
			set
			{
				this.evenFooterField = value;
			}
		}

		private string firstHeaderField;

		/// <remarks/>
		public string FirstHeader
		{
			get
			{
				return this.firstHeaderField;
			}
			set
			{
				this.firstHeaderField = value;
			}
		}

		private string firstFooterField;

		/// <remarks/>
		public string FirstFooter
		{
			get
			{
				return this.firstFooterField;
			}
			set
			{
				this.firstFooterField = value;
			}
		}

		private bool alignWithMarginsField;

		/// <remarks/>
		public bool AlignWithMargins
		{
			get
			{
				return this.alignWithMarginsField;
			}
			set
			{
				this.alignWithMarginsField = value;
			}
		}

		private bool differentOddEvenField;

		/// <remarks/>
		public bool DifferentOddEven
		{
			get
			{
				return this.differentOddEvenField;
			}
			set
			{
				this.differentOddEvenField = value;
			}
		}

		private bool differentFirstField;

		/// <remarks/>
		public bool DifferentFirst
		{
			get
			{
				return this.differentFirstField;
			}
			set
			{
				this.differentFirstField = value;
			}
		}
		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Returns the three flags through out parameters rather than building an instance.
		/// Attributes with names that match no case are skipped.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out bool alignWithMargins, out bool differentOddEven, out bool differentFirst)
		{
			// alignWithMargins starts at DefaultAlignWithMargins, so an element without the
			// attribute reads as true. The other two flags start at their
			// declared defaults.
			alignWithMargins = DefaultAlignWithMargins;
			differentOddEven = DefaultDifferentOddEven;
			differentFirst = DefaultDifferentFirst;

			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue curAttr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo curAttrInfo = curAttr.AttributeName;
				switch (curAttrInfo.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager))
				{
					case "alignWithMargins":
						alignWithMargins = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
						break;
					case "differentOddEven":
						differentOddEven = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
						break;
					case "differentFirst":
						differentFirst = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(curAttr.Value);
						break;
				}
			}
		}
		#endregion //Read

		#region Write
		/// <summary>
		/// Always writes all three flags as attributes, even when a flag equals its default, in the
		/// order alignWithMargins, differentFirst, differentOddEven. The element is opened here but
		/// not ended.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, bool alignWithMargins, bool differentFirst, bool differentOddEven)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");
			string outValue = null;
			string name = null;

			name = "alignWithMargins";
			outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(alignWithMargins);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "differentFirst";
			outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(differentFirst);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);

			name = "differentOddEven";
			outValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(differentOddEven);
			partManager.XmlWriteManager.WriteAttribute(name, outValue);
		}
		#endregion //Write

		#region SetProperty
		/// <summary>
		/// Assigns one of the six header or footer texts by id. A value that is not a string
		/// becomes null through `as`. Other ids, including the three flags, are ignored here.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.evenFooter:
					this.EvenFooter = value as string;
					return;
				case ElementPropertyIds.evenHeader:
					this.EvenHeader = value as string;
					return;
				case ElementPropertyIds.firstFooter:
					this.FirstFooter = value as string;
					return;
				case ElementPropertyIds.firstHeader:
					this.FirstHeader = value as string;
					return;
				case ElementPropertyIds.oddFooter:
					this.OddFooter = value as string;
					return;
				case ElementPropertyIds.oddHeader:
					this.OddHeader = value as string;
					return;
			}
		}
		#endregion //SetProperty

		#region ToString
		/// <summary>
		/// Returns the simple name of the runtime type, "CT_HeaderFooter_Chart".
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion //ToString

		#endregion //Methods
	}

	#endregion //CT_HeaderFooter_Chart

	#region CT_PrintSettings

	/// <summary>
	/// Container for a chart's print settings. It holds the header/footer, margins and page setup
	/// models plus a relationship id for the header/footer drawing. All four start null and are
	/// filled through SetProperty.
	/// </summary>
	internal class CT_PrintSettings : ISupportSetProperty
	{
		#region Properties

		private CT_HeaderFooter_Chart headerFooterField;

		/// <remarks/>
		public CT_HeaderFooter_Chart HeaderFooter
		{
			get
			{
				return this.headerFooterField;
			}
			set
			{
				this.headerFooterField = value;
			}
		}

		private CT_PageMargins_Chart pageMarginsField;

		/// <remarks/>
		public CT_PageMargins_Chart PageMargins
		{
			get
			{
				return this.pageMarginsField;
			}
			set
			{
				this.pageMarginsField = value;
			}
		}

		private CT_PageSetup_Chart pageSetupField;

		/// <remarks/>
		public CT_PageSetup_Chart PageSetup
		{
			get
			{
				return this.pageSetupField;
			}
			set
			{
				this.pageSetupField = value;
			}
		}

		private CT_RelId legacyDrawingHFField;

		/// <remarks/>
		public CT_RelId LegacyDrawingHF
		{
			get
			{
				return this.legacyDrawingHFField;
			}
			set
			{
				this.legacyDrawingHFField = value;
			}
		}
		#endregion //Properties

		#region Methods

		#region SetProperty
		/// <summary>
		/// Assigns one child of the print settings by id. A value of the wrong type is stored as
		/// null through `as`, and unknown ids are ignored. The child objects are stored by
		/// reference as given.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.headerFooter:
					this.HeaderFooter = value as CT_HeaderFooter_Chart;
					return;
				case ElementPropertyIds.pageMargins:
					this.PageMargins = value as CT_PageMargins_Chart;
					return;
				case ElementPropertyIds.pageSetup:
					this.PageSetup = value as CT_PageSetup_Chart;
					return;
				case ElementPropertyIds.legacyDrawingHF:
					this.LegacyDrawingHF = value as CT_RelId;
					return;
			}
		}
		#endregion //SetProperty

		#region ToString
		/// <summary>
		/// Returns the simple name of the runtime type, "CT_PrintSettings".
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion //ToString

		#endregion //Methods
	}

	#endregion //CT_PrintSettings
}
