/*
 * Converts the attributes of a sparkline-group element between XML text and nullable typed values.
 * Read starts every output at null. For each attribute on the current element, it parses doubles
 * with the invariant culture, booleans through ST_OnOff and enumerations through
 * ParseAttributeEnumValue, returning seventeen values through out parameters. Write opens the
 * named element and emits only the non-null arguments, in alphabetical order of attribute name,
 * formatting doubles with the round-trip "R" specifier. The properties, including the eight
 * colors, the formula text and the Sparklines list, hold a group's data on an instance, but
 * neither static method touches them.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_SparklineGroup class

	internal class CT_SparklineGroup
	{
		#region Constants

		/// <summary>
		/// Schema defaults for the flag and axis-type attributes. Read leaves a missing attribute
		/// null instead of filling in these values, and Write never compares against them.
		/// </summary>
		internal const bool DefaultRightToLeft = false;
		internal const ST_SparklineAxisMinMax DefaultMaxAxisType = ST_SparklineAxisMinMax.individual;
		internal const ST_SparklineAxisMinMax DefaultMinAxisType = ST_SparklineAxisMinMax.individual;
		internal const bool DefaultDisplayHidden = false;
		internal const bool DefaultDisplayXAxis = false;
		internal const bool DefaultNegative = false;
		internal const bool DefaultLast = false;
		internal const bool DefaultFirst = false;
		internal const bool DefaultLow = false;
		internal const bool DefaultHigh = false;
		internal const bool DefaultMarkers = false;
		/// <summary>
		/// Effective values for empty-cell display, date axis, chart type and line weight when the
		/// matching nullable field is null. Nothing in this class reads these constants.
		/// </summary>
		internal const ST_DispBlanksAs DefaultDisplayEmptyCellsAs = ST_DispBlanksAs.zero;
		internal const bool DefaultDateAxis = false;
		internal const ST_SparklineType DefaultType = ST_SparklineType.line;
		internal const double DefaultLineWeight = 0.75;

		#endregion // Constants	
    
		#region Member Variables

		/// <summary>
		/// Colors for the series and for highlighted points; Read and Write here carry no color
		/// data.
		/// </summary>
		private ColorInfo colorSeriesField;
		private ColorInfo colorNegativeField;
		private ColorInfo colorAxisField;
		private ColorInfo colorMarkersField;
		private ColorInfo colorFirstField;
		private ColorInfo colorLastField;
		private ColorInfo colorHighField;
		private ColorInfo colorLowField;
		/// <summary>
		/// Formula text of the group, set only through its property; the static methods do not
		/// carry it.
		/// </summary>
		private string fField;
		/// <summary>
		/// Child sparklines of the group. The property hands out this same list reference, and the
		/// field stays null until something assigns it.
		/// </summary>
		private List<CT_Sparkline> sparklinesField;
		/// <summary>
		/// manualMax, manualMin and lineWeight are nullable doubles. Null means the attribute was
		/// not present, and Write uses that to decide whether to emit it.
		/// </summary>
		private Nullable<double> manualMaxField;
		private Nullable<double> manualMinField;
		private Nullable<double> lineWeightField;
		/// <summary>
		/// Enum-typed settings held as nullables, where null means the type, the empty-cell mode or
		/// the axis mode was not given.
		/// </summary>
		private Nullable<ST_SparklineType> typeField;
		private Nullable<bool> dateAxisField;
		private Nullable<ST_DispBlanksAs> displayEmptyCellsAsField;
		private Nullable<bool> markersField;
		private Nullable<bool> highField;
		private Nullable<bool> lowField;
		private Nullable<bool> firstField;
		private Nullable<bool> lastField;
		private Nullable<bool> negativeField;
		private Nullable<bool> displayXAxisField;
		private Nullable<bool> displayHiddenField;
		private Nullable<ST_SparklineAxisMinMax> minAxisTypeField;
		private Nullable<ST_SparklineAxisMinMax> maxAxisTypeField;
		private Nullable<bool> rightToLeftField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public ColorInfo ColorSeries
		{
			get { return this.colorSeriesField; }
			set { this.colorSeriesField = value; }
		}

		public ColorInfo ColorNegative
		{
			get { return this.colorNegativeField; }
			set { this.colorNegativeField = value; }
		}

		public ColorInfo ColorAxis
		{
			get { return this.colorAxisField; }
			set { this.colorAxisField = value; }
		}

		public ColorInfo ColorMarkers
		{
			get { return this.colorMarkersField; }
			set { this.colorMarkersField = value; }
		}

		public ColorInfo ColorFirst
		{
			get { return this.colorFirstField; }
			set { this.colorFirstField = value; }
		}

		public ColorInfo ColorLast
		{
			get { return this.colorLastField; }
			set { this.colorLastField = value; }
		}

		public ColorInfo ColorHigh
		{
			get { return this.colorHighField; }
			set { this.colorHighField = value; }
		}

		public ColorInfo ColorLow
		{
			get { return this.colorLowField; }
			set { this.colorLowField = value; }
		}

		public string F
		{
			get { return this.fField; }
			set { this.fField = value; }
		}

		public List<CT_Sparkline> Sparklines
		{
			get { return this.sparklinesField; }
			set { this.sparklinesField = value; }
		}

		public Nullable<double> ManualMax
		{
			get { return this.manualMaxField; }
			set { this.manualMaxField = value; }
		}

		public Nullable<double> ManualMin
		{
			get { return this.manualMinField; }
			set { this.manualMinField = value; }
		}

		public Nullable<double> LineWeight
		{
			get { return this.lineWeightField; }
			set { this.lineWeightField = value; }
		}

		public Nullable<ST_SparklineType> Type
		{
			get { return this.typeField; }
			set { this.typeField = value; }
		}

		public Nullable<bool> DateAxis
		{
			get { return this.dateAxisField; }
			set { this.dateAxisField = value; }
		}

		public Nullable<ST_DispBlanksAs> DisplayEmptyCellsAs
		{
			get { return this.displayEmptyCellsAsField; }
			set { this.displayEmptyCellsAsField = value; }
		}

		public Nullable<bool> Markers
		{
			get { return this.markersField; }
			set { this.markersField = value; }
		}

		public Nullable<bool> High
		{
			get { return this.highField; }
			set { this.highField = value; }
		}

		public Nullable<bool> Low
		{
			get { return this.lowField; }
			set { this.lowField = value; }
		}

		public Nullable<bool> First
		{
			get { return this.firstField; }
			set { this.firstField = value; }
		}

		public Nullable<bool> Last
		{
			get { return this.lastField; }
			set { this.lastField = value; }
		}

		public Nullable<bool> Negative
		{
			get { return this.negativeField; }
			set { this.negativeField = value; }
		}

		public Nullable<bool> DisplayXAxis
		{
			get { return this.displayXAxisField; }
			set { this.displayXAxisField = value; }
		}

		public Nullable<bool> DisplayHidden
		{
			get { return this.displayHiddenField; }
			set { this.displayHiddenField = value; }
		}

		public Nullable<ST_SparklineAxisMinMax> MinAxisType
		{
			get { return this.minAxisTypeField; }
			set { this.minAxisTypeField = value; }
		}

		public Nullable<ST_SparklineAxisMinMax> MaxAxisType
		{
			get { return this.maxAxisTypeField; }
			set { this.maxAxisTypeField = value; }
		}

		public Nullable<bool> RightToLeft
		{
			get { return this.rightToLeftField; }
			set { this.rightToLeftField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		/// <summary>
		/// All seventeen outputs are set to null first, since C# requires out parameters to be
		/// assigned and null records absence. An element with no attributes therefore returns all
		/// nulls.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<double> manualMax, out Nullable<double> manualMin, out Nullable<double> lineWeight, out Nullable<ST_SparklineType> type, out Nullable<bool> dateAxis, out Nullable<ST_DispBlanksAs> displayEmptyCellsAs, out Nullable<bool> markers, out Nullable<bool> high, out Nullable<bool> low, out Nullable<bool> first, out Nullable<bool> last, out Nullable<bool> negative, out Nullable<bool> displayXAxis, out Nullable<bool> displayHidden, out Nullable<ST_SparklineAxisMinMax> minAxisType, out Nullable<ST_SparklineAxisMinMax> maxAxisType, out Nullable<bool> rightToLeft)
		{
			manualMax = null;
			manualMin = null;
			lineWeight = null;
			type = null;
			dateAxis = null;
			displayEmptyCellsAs = null;
			markers = null;
			high = null;
			low = null;
			first = null;
			last = null;
			negative = null;
			displayXAxis = null;
			displayHidden = null;
			minAxisType = null;
			maxAxisType = null;
			rightToLeft = null;

			// Attributes whose name matches no case are ignored, and a repeated name leaves its
			// last value.
			foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = attribute.AttributeName;    
				// The switch compares the string GetStrictQualifiedName builds from the attribute
				// name and the document manager with each plain local name below.
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					// double.Parse with the invariant culture reads "1.5" as 1.5 whatever the
					// thread culture is. An empty or non-numeric value throws FormatException and
					// ends the whole read.
					case "manualMax":
						// #xsd:double
						manualMax = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					case "manualMin":
						// #xsd:double
						manualMin = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					// lineWeight is parsed the same way; for example, "0.75" gives 0.75, equal to
					// DefaultLineWeight.
					case "lineWeight":
						// #default Value - lineWeightField
						// #xsd:double
						lineWeight = double.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					// type goes through the enum helper rather than ST_OnOff or double.Parse, so
					// how unrecognised text is treated is decided by ParseAttributeEnumValue.
					case "type":
						// #default Value - typeField
						type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SparklineType>(attribute.Value, ST_SparklineType.line);
						break;
					// Every boolean attribute is converted by ST_OnOff.ParseBool, so whatever
					// spellings it accepts apply equally to each flag here and below.
					case "dateAxis":
						// #default False
						// #xsd:boolean
						dateAxis = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "displayEmptyCellsAs":
						// #default Value - displayEmptyCellsAsField
						displayEmptyCellsAs = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DispBlanksAs>(attribute.Value, ST_DispBlanksAs.span);
						break;
					case "markers":
						// #default False
						// #xsd:boolean
						markers = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "high":
						// #default False
						// #xsd:boolean
						high = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "low":
						// #default False
						// #xsd:boolean
						low = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "first":
						// #default False
						// #xsd:boolean
						first = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "last":
						// #default False
						// #xsd:boolean
						last = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "negative":
						// #default False
						// #xsd:boolean
						negative = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "displayXAxis":
						// #default False
						// #xsd:boolean
						displayXAxis = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "displayHidden":
						// #default False
						// #xsd:boolean
						displayHidden = ST_OnOff.ParseBool(attribute.Value);
						break;
					// minAxisType and maxAxisType share one enum but are parsed independently, so
					// a group can carry different modes for its minimum and its maximum.
					case "minAxisType":
						// #default Value - minAxisTypeField
						minAxisType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SparklineAxisMinMax>(attribute.Value, ST_SparklineAxisMinMax.individual);
						break;
					case "maxAxisType":
						// #default Value - maxAxisTypeField
						maxAxisType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SparklineAxisMinMax>(attribute.Value, ST_SparklineAxisMinMax.individual);
						break;
					// rightToLeft is the last case. Once the loop ends, any output that no
					// attribute matched is still null.
					case "rightToLeft":
						// #default False
						// #xsd:boolean
						rightToLeft = ST_OnOff.ParseBool(attribute.Value);
						break;
				}
			}
		}

		#endregion // Read

		#region Write

		/// <summary>
		/// The parameters are in alphabetical order, matching the order in which attributes are
		/// emitted, unlike Read's out list. Every argument defaults to null, so a call naming only
		/// markers: true writes just the markers attribute.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<bool> dateAxis = null, Nullable<ST_DispBlanksAs> displayEmptyCellsAs = null, Nullable<bool> displayHidden = null, Nullable<bool> displayXAxis = null, Nullable<bool> first = null, Nullable<bool> high = null, Nullable<bool> last = null, Nullable<double> lineWeight = null, Nullable<bool> low = null, Nullable<double> manualMax = null, Nullable<double> manualMin = null, Nullable<bool> markers = null, Nullable<ST_SparklineAxisMinMax> maxAxisType = null, Nullable<ST_SparklineAxisMinMax> minAxisType = null, Nullable<bool> negative = null, Nullable<bool> rightToLeft = null, Nullable<ST_SparklineType> type = null)
		{
			// Only the start tag and its attributes are written; this method writes no end tag.
			partManager.XmlWriteManager.WriteStartElement(elementName);

			// Each block below has the same shape: skip when null, otherwise convert the value to
			// text and write one attribute. These two locals are overwritten by each block and
			// carry nothing from one block to the next.
			string attributeValueAsString = null;
			string attributeName = null;

			// #default False
			// #xsd:boolean
			if (dateAxis != null)
			{
				attributeName = "dateAxis";
				// An explicit false is written too, so dateAxis: false still emits a dateAxis
				// attribute even though false is DefaultDateAxis.
				attributeValueAsString = ST_OnOff.ToString(dateAxis.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default Value - displayEmptyCellsAsField
			if (displayEmptyCellsAs != null)
			{
				attributeName = "displayEmptyCellsAs";
				// GetEnumAttributeString turns the enum member into its attribute text, as the
				// counterpart to the ParseAttributeEnumValue call in Read.
				attributeValueAsString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_DispBlanksAs>(displayEmptyCellsAs.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (displayHidden != null)
			{
				attributeName = "displayHidden";
				attributeValueAsString = ST_OnOff.ToString(displayHidden.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (displayXAxis != null)
			{
				attributeName = "displayXAxis";
				attributeValueAsString = ST_OnOff.ToString(displayXAxis.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (first != null)
			{
				attributeName = "first";
				attributeValueAsString = ST_OnOff.ToString(first.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (high != null)
			{
				attributeName = "high";
				attributeValueAsString = ST_OnOff.ToString(high.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (last != null)
			{
				attributeName = "last";
				attributeValueAsString = ST_OnOff.ToString(last.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default Value - lineWeightField
			// #xsd:double
			if (lineWeight != null)
			{
				attributeName = "lineWeight";
				// "R" with the invariant culture gives text that double.Parse in Read turns back
				// into the same value, so 0.75 becomes "0.75". The invariant culture keeps the
				// decimal separator a period on every thread culture.
				attributeValueAsString = lineWeight.Value.ToString("R", CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (low != null)
			{
				attributeName = "low";
				attributeValueAsString = ST_OnOff.ToString(low.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #xsd:double
			if (manualMax != null)
			{
				attributeName = "manualMax";
				// manualMax and manualMin use the same round-trip formatting, so a value such as
				// 0.1 is written as "0.1" rather than a long expansion.
				attributeValueAsString = manualMax.Value.ToString("R", CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #xsd:double
			if (manualMin != null)
			{
				attributeName = "manualMin";
				attributeValueAsString = manualMin.Value.ToString("R", CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (markers != null)
			{
				attributeName = "markers";
				attributeValueAsString = ST_OnOff.ToString(markers.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default Value - maxAxisTypeField
			if (maxAxisType != null)
			{
				attributeName = "maxAxisType";
				// maxAxisType precedes minAxisType here because attributes go out in alphabetical
				// order.
				attributeValueAsString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SparklineAxisMinMax>(maxAxisType.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default Value - minAxisTypeField
			if (minAxisType != null)
			{
				attributeName = "minAxisType";
				attributeValueAsString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SparklineAxisMinMax>(minAxisType.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (negative != null)
			{
				attributeName = "negative";
				attributeValueAsString = ST_OnOff.ToString(negative.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (rightToLeft != null)
			{
				attributeName = "rightToLeft";
				attributeValueAsString = ST_OnOff.ToString(rightToLeft.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default Value - typeField
			if (type != null)
			{
				// type is written last, keeping the alphabetical sequence.
				attributeName = "type";
				attributeValueAsString = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_SparklineType>(type.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}
		}

		#endregion // Write

		#endregion Internal Methods

		#endregion Methods
	}

	#endregion CT_SparklineGroup class
}
