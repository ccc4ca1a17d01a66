/*
 * Reads and writes the small ChartEx building blocks of a series' layout in the cx chart XML:
 * geography, binning, element visibility, label layouts, data ids and hidden labels. Most types
 * have a static Read that scans the current element's attributes through the part manager. It
 * either returns them through out parameters or, in the overloads without out parameters, copies
 * them into a new instance. Child values such as the geo cache, bin size and bin count reach an
 * instance afterwards through SetProperty, keyed by ElementPropertyIds. Each Write opens the named
 * element with the cx prefix, emits its attributes and leaves child content and closing to the
 * caller; CT_SeriesLayoutProperties gathers the other objects through its own SetProperty.
 */
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.Core.Supporting;
using Infragistics.Reveal.Documents.Excel.Serialization.Common.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Models;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OpenXml.XDR.DML;
using System;
using System.Collections.Generic;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Core.Supporting.Serialization;
using Infragistics.Reveal.Documents.Excel.Serialization.Common.XLSX.ChartEx;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Geography settings for a series: the five attributes come from Read, while the geo cache
	/// child is only assigned through SetProperty.
	/// </summary>
	class CT_Geography : ISupportSetProperty
	{
		CT_GeoCache geoCacheField;

		public CT_Geography()
		{
		}

		public CT_GeoCache GeoCache
		{
			get { return this.geoCacheField; }
			set { this.geoCacheField = value; }
		}

		#region OpenAPI Attributes

		/// <summary>
		/// A null value means the attribute was absent on read and is left out on write.
		/// </summary>
		public ST_GeoProjectionType? ProjectionType { get; set; }
		public ST_GeoMappingLevel? ViewedRegionType { get; set; }
		public string CultureLanguage { get; set; }
		public string CultureRegion { get; set; }
		public string Attribution { get; set; }

		#endregion //OpenAPI Attributes

		#region Read/Write

		/// <summary>
		/// Copies the current element's attributes into a new instance; GeoCache stays null here
		/// until SetProperty supplies it.
		/// </summary>
		internal static CT_Geography Read(XmlPartManagerBase partManager)
		{
			ST_GeoProjectionType? projectionType = null;
			ST_GeoMappingLevel? viewedRegionType = null;
			string cultureLanguage = null;
			string cultureRegion = null;
			string attribution = null;

			Read(partManager, out projectionType, out viewedRegionType, out cultureLanguage, out cultureRegion, out attribution);

			CT_Geography instance = new CT_Geography();

			instance.Attribution = attribution;
			instance.CultureLanguage = cultureLanguage;
			instance.CultureRegion = cultureRegion;
			instance.ProjectionType = projectionType;
			instance.ViewedRegionType = viewedRegionType;
			return instance;
		}

		/// <summary>
		/// Each output starts null so an absent attribute stays null, attributes with other names
		/// are ignored, and a name that appears more than once keeps its last value.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_GeoProjectionType? projectionType, out ST_GeoMappingLevel? viewedRegionType, out string cultureLanguage, out string cultureRegion, out string attribution)
		{
			projectionType = null;
			viewedRegionType = null;
			cultureLanguage = null;
			cultureRegion = null;
			attribution = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attr.AttributeName;
				switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "projectionType":
						// The enum text goes to ParseAttributeEnumValue together with mercator as
						// its second argument; the nullable result records that the attribute was
						// present.
						projectionType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_GeoProjectionType>((string)attr.Value, ST_GeoProjectionType.mercator);
						break;

					case "viewedRegionType":
						viewedRegionType = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_GeoMappingLevel>((string)attr.Value, ST_GeoMappingLevel.dataOnly);
						break;

					case "cultureLanguage":
						// The culture and attribution strings are kept as raw text with no parsing
						// or checking.
						cultureLanguage = (string)attr.Value;
						break;

					case "cultureRegion":
						cultureRegion = (string)attr.Value;
						break;

					case "attribution":
						attribution = (string)attr.Value;
						break;
				}
			}
		}

		/// <summary>
		/// The parameter order differs from Read's out parameters: attribution comes before
		/// cultureLanguage and cultureRegion, so positional callers must follow this order, which
		/// is also the order the attributes are written in.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_GeoProjectionType? projectionType, ST_GeoMappingLevel? viewedRegionType, string attribution, string cultureLanguage, string cultureRegion)
		{
			// Opens the element with the cx prefix; nothing here ends it, so any GeoCache child
			// and the closing are written by the caller.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			// Only non-null values produce attributes, so a null read from a missing attribute is
			// written back as a missing attribute.
			if (projectionType != null && projectionType.HasValue)
			{
				attName = "projectionType";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_GeoProjectionType)projectionType);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (viewedRegionType != null && viewedRegionType.HasValue)
			{
				attName = "viewedRegionType";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_GeoMappingLevel)viewedRegionType);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (attribution != null)
			{
				attName = "attribution";
				value = (string)attribution;
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (cultureLanguage != null)
			{
				attName = "cultureLanguage";
				value = (string)cultureLanguage;
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (cultureRegion != null)
			{
				attName = "cultureRegion";
				value = (string)cultureRegion;
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
		}


		#endregion //Read/Write

		#region ISupportSetProperty Members

		/// <summary>
		/// Only GeoCache is handled and other ids are ignored; a value that isn't a CT_GeoCache is
		/// stored as null because of the as cast.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.GeoCache: this.GeoCache = value as CT_GeoCache; break;
			}
		}

		#endregion //ISupportSetProperty Members


		/// <summary>
		/// Returns the runtime type's simple name, e.g. "CT_Geography", so a derived type would
		/// report its own name.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Binning settings: the interval side and the overflow and underflow bounds are attributes
	/// handled by Read and Write, while BinSize and BinCount arrive as child values through
	/// SetProperty.
	/// </summary>
	class CT_Binning : ISupportSetProperty
	{
		object itemField;
		ST_IntervalClosedSide? intervalClosedField;
		ST_DoubleOrAutomatic underflowField;
		ST_DoubleOrAutomatic overflowField;

		public CT_Double BinSize { get; set; }
		public CT_UnsignedInt BinCount { get; set; }
		public ST_IntervalClosedSide? IntervalClosed
		{
			get { return this.intervalClosedField; }
			set { this.intervalClosedField = value; }
		}
		public ST_DoubleOrAutomatic Underflow
		{
			get { return this.underflowField; }
			set { this.underflowField = value; }
		}
		public ST_DoubleOrAutomatic Overflow
		{
			get { return this.overflowField; }
			set { this.overflowField = value; }
		}

		#region Read/Write

		/// <summary>
		/// Builds an instance from the current element's attributes only; BinSize and BinCount stay
		/// null until SetProperty assigns them.
		/// </summary>
		internal static CT_Binning Read(XmlPartManagerBase partManager)
		{
			ST_IntervalClosedSide? intervalClosed = null;
			ST_DoubleOrAutomatic underflow = null;
			ST_DoubleOrAutomatic overflow = null;

			Read(partManager, out intervalClosed, out underflow, out overflow);

			CT_Binning instance = new CT_Binning();

			instance.IntervalClosed = intervalClosed;
			instance.Overflow = overflow;
			instance.Underflow = underflow;
			return instance;
		}

		/// <summary>
		/// Absent attributes leave null; the underflow and overflow text is handed to
		/// ST_DoubleOrAutomatic.Parse, which decides which forms it accepts.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_IntervalClosedSide? intervalClosed, out ST_DoubleOrAutomatic underflow, out ST_DoubleOrAutomatic overflow)
		{
			intervalClosed = null;
			underflow = null;
			overflow = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attr.AttributeName;
				switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "intervalClosed":
						intervalClosed = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_IntervalClosedSide>((string)attr.Value, ST_IntervalClosedSide.l);
						break;
					case "underflow":
						underflow = ST_DoubleOrAutomatic.Parse(attr.Value);
						break;
					case "overflow":
						overflow = ST_DoubleOrAutomatic.Parse(attr.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Reads the val attribute with invariant culture, e.g. val="10" gives 10. A missing val
		/// leaves null, while text that is negative, fractional or above the uint range makes
		/// uint.Parse throw rather than fall back.
		/// </summary>
		internal static void ReadBinCount(XmlPartManagerBase partManager, out uint? binCount)
		{
			binCount = null;
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "val")
				{
					binCount = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Same pattern for the bin size: val="2.5" gives 2.5 under invariant culture whatever the
		/// current culture's decimal separator is, and malformed text makes double.Parse throw
		/// FormatException.
		/// </summary>
		internal static void ReadBinSize(XmlPartManagerBase partManager, out double? binSize)
		{
			binSize = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "val")
				{
					binSize = double.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}
		/// <summary>
		/// All optional parameters default to null so callers can name only the attributes they
		/// have; they are written in the order intervalClosed, overflow, underflow, each only when
		/// non-null.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_IntervalClosedSide? intervalClosed = null, ST_DoubleOrAutomatic overflow = null, ST_DoubleOrAutomatic underflow = null)
		{
			// The element is left open for the caller's child content and closing.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			string value = null;
			string attName = null;

			if (intervalClosed != null && intervalClosed.HasValue)
			{
				attName = "intervalClosed";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString(intervalClosed.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (overflow != null)
			{
				attName = "overflow";
				// ToXLSX turns the number-or-automatic value into its attribute text.
				value = overflow.ToXLSX();
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (underflow != null)
			{
				attName = "underflow";
				value = underflow.ToXLSX();
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
		}

		#endregion //Read/Write

		#region ISupportSetProperty Members

		/// <summary>
		/// The value must be a boxed double for BinSize and a boxed uint for BinCount, because
		/// unboxing any other boxed type, e.g. a boxed int, throws InvalidCastException. The
		/// unboxed number then goes through the explicit conversion to CT_Double or CT_UnsignedInt,
		/// and other ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BinSize: this.BinSize = (CT_Double)(double)value; break;
				case ElementPropertyIds.BinCount: this.BinCount = (CT_UnsignedInt)(uint)value; break;
			}
		}

		#endregion //ISupportSetProperty Members

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Carries no state; the object is only stored in CT_SeriesLayoutProperties.Aggregation.
	/// </summary>
	class CT_Aggregation
	{
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Tri-state visibility flags for series elements: null means the attribute was absent, so only
	/// flags that were present are written back.
	/// </summary>
	class CT_SeriesElementVisibilities
	{
		bool? connectorLinesField;
		bool? meanLineField;
		bool? meanMarkerField;
		bool? nonoutliersField;
		bool? outliersField;

		public bool? ConnectorLines
		{
			get { return this.connectorLinesField; }
			set { this.connectorLinesField = value; }
		}
		public bool? MeanLine
		{
			get { return this.meanLineField; }
			set { this.meanLineField = value; }
		}
		public bool? MeanMarker
		{
			get { return this.meanMarkerField; }
			set { this.meanMarkerField = value; }
		}
		public bool? Nonoutliers
		{
			get { return this.nonoutliersField; }
			set { this.nonoutliersField = value; }
		}
		public bool? Outliers
		{
			get { return this.outliersField; }
			set { this.outliersField = value; }
		}

		#region Read/Write

		internal static CT_SeriesElementVisibilities Read(XmlPartManagerBase partManager)
		{
			bool? connectorLines = null;
			bool? meanLine = null;
			bool? meanMarker = null;
			bool? nonoutliers = null;
			bool? outliers = null;

			Read(partManager, out connectorLines, out meanLine, out meanMarker, out nonoutliers, out outliers);

			CT_SeriesElementVisibilities instance = new CT_SeriesElementVisibilities();

			instance.ConnectorLines = connectorLines;
			instance.MeanLine = meanLine;
			instance.MeanMarker = meanMarker;
			instance.Nonoutliers = nonoutliers;
			instance.Outliers = outliers;
			return instance;
		}

		/// <summary>
		/// Each flag is parsed by ST_OnOff.ParseBool; absent flags stay null, other attribute names
		/// are ignored, and a repeated name keeps its last value.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out bool? connectorLines, out bool? meanLine, out bool? meanMarker, out bool? nonoutliers, out bool? outliers)
		{
			connectorLines = null;
			meanLine = null;
			meanMarker = null;
			nonoutliers = null;
			outliers = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attr.AttributeName;
				switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "connectorLines":
						connectorLines = ST_OnOff.ParseBool((string)attr.Value);
						break;
					case "meanLine":
						meanLine = ST_OnOff.ParseBool((string)attr.Value);
						break;
					case "meanMarker":
						meanMarker = ST_OnOff.ParseBool((string)attr.Value);
						break;
					case "nonoutliers":
						nonoutliers = ST_OnOff.ParseBool((string)attr.Value);
						break;
					case "outliers":
						outliers = ST_OnOff.ParseBool((string)attr.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Every flag defaults to null. Each non-null flag is written through ST_OnOff.ToString in
		/// the fixed order connectorLines, meanLine, meanMarker, nonoutliers, outliers, and the
		/// element is left open for the caller.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, bool? connectorLines = null, bool? meanLine = null, bool? meanMarker = null, bool? nonoutliers = null, bool? outliers = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			if (connectorLines != null && connectorLines.HasValue)
			{
				attName = "connectorLines";
				value = ST_OnOff.ToString(connectorLines.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (meanLine != null && meanLine.HasValue)
			{
				attName = "meanLine";
				value = ST_OnOff.ToString(meanLine.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (meanMarker != null && meanMarker.HasValue)
			{
				attName = "meanMarker";
				value = ST_OnOff.ToString(meanMarker.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (nonoutliers != null && nonoutliers.HasValue)
			{
				attName = "nonoutliers";
				value = ST_OnOff.ToString(nonoutliers.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
			if (outliers != null && outliers.HasValue)
			{
				attName = "outliers";
				value = ST_OnOff.ToString(outliers.Value);
				partManager.XmlWriteManager.WriteAttribute(attName, value);
			}
		}

		#endregion //Read/Write

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Wraps one non-nullable val; unlike the nullable attributes elsewhere in this code, Write
	/// always emits it.
	/// </summary>
	class CT_RegionLabelLayout
	{
		ST_RegionLabelLayout valField;

		public ST_RegionLabelLayout Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		#region Read/Write

		/// <summary>
		/// val starts as none, so a missing attribute reads the same as an explicit none and the
		/// two can't be told apart afterwards.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_RegionLabelLayout val)
		{
			val = ST_RegionLabelLayout.none;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "val")
				{
					val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_RegionLabelLayout>((string)attr.Value, ST_RegionLabelLayout.none);
				}
			}
		}

		/// <summary>
		/// Always writes val, including none, so reading and then writing turns a missing attribute
		/// into an explicit one.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_RegionLabelLayout val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			attName = "val";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(attName, value);
		}

		#endregion //Read/Write

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Same shape as CT_RegionLabelLayout, but over ST_ParentLabelLayout values.
	/// </summary>
	class CT_ParentLabelLayout
	{
		ST_ParentLabelLayout valField;

		public ST_ParentLabelLayout Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		#region Read/Write

		/// <summary>
		/// As in the region version, a missing val yields none and a repeated val keeps the last
		/// one.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_ParentLabelLayout val)
		{
			val = ST_ParentLabelLayout.none;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "val")
				{
					val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ParentLabelLayout>((string)attr.Value, ST_ParentLabelLayout.none);
				}
			}
		}

		/// <summary>
		/// val is always written, and the element is left open for the caller.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_ParentLabelLayout val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			attName = "val";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(val);
			partManager.XmlWriteManager.WriteAttribute(attName, value);
		}

		#endregion //Read/Write

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Collects a series' layout options, each assigned when its child object is reported through
	/// SetProperty; it reads no attributes of its own.
	/// </summary>
	class CT_SeriesLayoutProperties : ISupportSetProperty
	{
		/// <summary>
		/// ExtLst has to exist before any Extension id arrives, since SetProperty appends to it
		/// instead of assigning it.
		/// </summary>
		public CT_SeriesLayoutProperties()
		{
			// default
			this.ExtLst = new List<CT_Extension>();
		}

		CT_ParentLabelLayout parentLabelLayoutField;
		CT_RegionLabelLayout regionLabelLayoutField;
		CT_SeriesElementVisibilities visibilityField;
		CT_Geography geographyField;
		CT_Statistics statisticsField;

		public CT_ParentLabelLayout ParentLabelLayout
		{
			get { return this.parentLabelLayoutField; }
			set { this.parentLabelLayoutField = value; }
		}
		public CT_RegionLabelLayout RegionLabelLayout
		{
			get { return this.regionLabelLayoutField; }
			set { this.regionLabelLayoutField = value; }
		}
		public CT_SeriesElementVisibilities Visibility
		{
			get { return this.visibilityField; }
			set { this.visibilityField = value; }
		}
		public CT_Aggregation Aggregation { get; set; }
		public CT_Binning Binning { get; set; }
		public CT_Geography Geography
		{
			get { return this.geographyField; }
			set { this.geographyField = value; }
		}
		public CT_Statistics Statistics
		{
			get { return this.statisticsField; }
			set { this.statisticsField = value; }
		}
		public CT_Subtotals Subtotals { get; set; }
		public List<CT_Extension> ExtLst { get; set; }

		#region ISupportSetProperty Members

		/// <summary>
		/// Repeated ids overwrite the earlier object, except Extension, which appends, so
		/// extensions keep the order in which they were reported. The as casts store null for a
		/// value of the wrong type, while Subtotals uses a direct cast that throws
		/// InvalidCastException instead; unknown ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.ParentLabelLayout: this.ParentLabelLayout = value as CT_ParentLabelLayout; break;
				case ElementPropertyIds.RegionLabelLayout: this.RegionLabelLayout = value as CT_RegionLabelLayout; break;
				case ElementPropertyIds.SeriesElementVisibility: this.Visibility = value as CT_SeriesElementVisibilities; break;
				case ElementPropertyIds.Aggregation: this.Aggregation = value as CT_Aggregation; break;
				case ElementPropertyIds.Binning: this.Binning = value as CT_Binning; break;
				case ElementPropertyIds.Geography: this.Geography = value as CT_Geography; break;
				case ElementPropertyIds.Statistics: this.Statistics = value as CT_Statistics; break;
				case ElementPropertyIds.Subtotals: this.Subtotals = (CT_Subtotals)value; break;
				case ElementPropertyIds.Extension: this.ExtLst.Add(value as CT_Extension); break;
			}
		}

		#endregion //ISupportSetProperty Members


		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Holds one unsigned val, e.g. val="3" reads as 3 and an element without val reads as 0.
	/// </summary>
	class CT_DataId
	{
		uint valField;

		public uint Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}

		#region Read/Write

		/// <summary>
		/// Parsed with invariant culture; negative or non-numeric text makes uint.Parse throw
		/// rather than leave 0.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out uint val)
		{
			val = 0;
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "val")
				{
					val = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Always writes val, e.g. 0 becomes val="0", so an element read without val is written
		/// back with one.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			attName = "val";
			value = val.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attName, value);
		}

		#endregion //Read/Write

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

	/// <summary>
	/// Same pattern as CT_DataId but keyed on the idx attribute.
	/// </summary>
	class CT_DataLabelHidden
	{
		uint idxField;

		public uint Idx
		{
			get { return this.idxField; }
			set { this.idxField = value; }
		}

		#region Read/Write

		/// <summary>
		/// A missing idx gives 0, which can't be told apart from idx="0"; text that isn't a valid
		/// uint makes uint.Parse throw.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out uint idx)
		{
			idx = 0;
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var attributeName = attr.AttributeName;
				string attributeNameStr = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (attributeNameStr == "idx")
				{
					idx = uint.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
				}
			}
		}

		/// <summary>
		/// Writes idx with invariant culture every time, and the element is left open for the
		/// caller.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint idx)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");

			// attributes
			string value = null;
			string attName = null;

			attName = "idx";
			value = idx.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attName, value);
		}

		#endregion //Read/Write

		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
	}

}
