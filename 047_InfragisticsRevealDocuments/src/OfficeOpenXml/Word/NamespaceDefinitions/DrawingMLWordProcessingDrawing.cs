/*
 * Reads and writes the attributes of the Office Open XML "wp" drawing namespace used in Word
 * documents. GetNamespaceUri picks the strict or transitional namespace URI by conformance class,
 * and Instance is the one shared definition object. Each element has a static read and write pair.
 * Read methods walk the current element's attributes from the part manager's read manager, convert
 * each name to its strict qualified form, match it against the constants below, and return
 * defaults for attributes that are absent. Write methods start the element with the "wp" prefix
 * and add attributes; none of them ends the element, so the caller writes any children and the end
 * tag.
 */
using System.Diagnostics;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
	// ******************************************************************************************************
	internal sealed class DrawingMLWordProcessingDrawing : XmlNamespaceDefinitionBase
	{
		#region Namespace (DrawingMLWordProcessingDrawing)

		#region 2006

		/// <summary>
		/// The transitional URI is returned for every conformance class except strict.
		/// </summary>
		private const string NamespaceTransitional = @"http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing";
		/// <summary>
		/// The element constants below are built on this strict URI, because read methods compare
		/// names only after converting them to strict form.
		/// </summary>
		private const string NamespaceStrict = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing";
		private const string _NamespacePrefix = @"wp";
		#endregion
		#endregion

		#region Elements (DrawingMLWordProcessingDrawing)

		/// <summary>
		/// Each element name is the strict namespace URI, a slash, then the local name. Read code
		/// compares against this form, and write methods pass it to WriteStartElement together with
		/// the "wp" prefix.
		/// </summary>
		public const string anchor = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/anchor";
		public const string cNvGraphicFramePr = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/cNvGraphicFramePr";
		public const string docPr = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/docPr";
		public const string e2oholder = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/e2oholder";
		public const string effectExtent = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/effectExtent";
		public const string effectOffset = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/effectOffset";
		public const string extent = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/extent";
		public const string inline = @"http://purl.oclc.org/ooxml/drawingml/wordprocessingDrawing/inline";
		#endregion

		#region Attributes (DrawingMLWordProcessingDrawing)

		/// <summary>
		/// Attribute constants are bare local names. The read switches compare them with
		/// GetStrictQualifiedName results, so an attribute matches only when that result is just
		/// its local name.
		/// </summary>
		public const string allowOverlap = @"allowOverlap";
		/// <summary>
		/// The constants b, l, r and t are shared by ReadEffectExtentElement,
		/// ReadEffectOffsetElement and their write counterparts.
		/// </summary>
		public const string b = @"b";
		public const string behindDoc = @"behindDoc";
		public const string cx = @"cx";
		public const string cy = @"cy";
		public const string distB = @"distB";
		public const string distL = @"distL";
		public const string distR = @"distR";
		public const string distT = @"distT";
		public const string hidden = @"hidden";
		public const string l = @"l";
		public const string layoutInCell = @"layoutInCell";
		public const string locked = @"locked";
		public const string r = @"r";
		public const string relativeHeight = @"relativeHeight";
		public const string simplePos = @"simplePos";
		public const string t = @"t";
		#endregion


		// ******************************************************************************************************
		private DrawingMLWordProcessingDrawing()
		{
		} // ctor


		// ******************************************************************************************************
		public override string GetNamespaceUri(ST_ConformanceClass conformance)
		{
			// Any conformance value other than strict, including values outside the two named
			// cases, falls through to the transitional URI.
			switch (conformance)
			{
				case ST_ConformanceClass.strict:
					return NamespaceStrict;
				case ST_ConformanceClass.transitional:
					return NamespaceTransitional;
				default:
					return NamespaceTransitional;
			} // switch
		} // GetNamespaceUri


		// ******************************************************************************************************
		public override string NamespacePrefix { get { return _NamespacePrefix; } }

		/// <summary>
		/// The constructor is private, so this field holds the only instance of the class.
		/// </summary>
		public static readonly DrawingMLWordProcessingDrawing Instance = new DrawingMLWordProcessingDrawing();
		#region Methods

		// ******************************************************************************************************
		public static void ReadAnchorElement(XmlPartManagerBase partManager, out ST_WrapDistance? distTValue, out ST_WrapDistance? distBValue, out ST_WrapDistance? distLValue, out ST_WrapDistance? distRValue, out bool simplePosValue, out uint relativeHeightValue, out bool behindDocValue, out bool lockedValue, out bool layoutInCellValue, out bool? hiddenValue, out bool allowOverlapValue)
		{
			// Defaults cover attributes missing from the element. The four distances and hidden
			// start as null so the writer can omit them again. The other booleans start as false,
			// and relativeHeight starts as 0.
			distTValue = null;
			distBValue = null;
			distLValue = null;
			distRValue = null;
			simplePosValue = default(bool);
			relativeHeightValue = default(uint);
			behindDocValue = default(bool);
			lockedValue = default(bool);
			layoutInCellValue = default(bool);
			hiddenValue = null;
			allowOverlapValue = default(bool);

			// Attributes whose names match no case are skipped. If a name were reported twice, the
			// later value would overwrite the earlier one.
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				// Converting to the strict qualified name lets one set of constants match
				// documents in either conformance class.
				string nsName = attrQName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (nsName)
				{
					case distT:
						// The string form produced by ST_WrapDistance.Parse is the one
						// WriteAnchorElement writes back through ToString.
						distTValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distB:
						distBValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distL:
						distLValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distR:
						distRValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case simplePos:
						// Every on/off attribute goes through ST_OnOff.ParseBool, the inverse of
						// the ST_OnOff.ToString call used when writing.
						simplePosValue = ST_OnOff.ParseBool(attrVal.Value);
						break;

					case relativeHeight:
						// uint.Parse with the invariant culture throws a FormatException for text
						// that is not an unsigned integer, such as "-1". It throws an
						// OverflowException for values above 4294967295.
						relativeHeightValue = uint.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;

					case behindDoc:
						behindDocValue = ST_OnOff.ParseBool(attrVal.Value);
						break;

					case locked:
						lockedValue = ST_OnOff.ParseBool(attrVal.Value);
						break;

					case layoutInCell:
						layoutInCellValue = ST_OnOff.ParseBool(attrVal.Value);
						break;

					case hidden:
						hiddenValue = ST_OnOff.ParseBool(attrVal.Value);
						break;

					case allowOverlap:
						allowOverlapValue = ST_OnOff.ParseBool(attrVal.Value);
						break;
				}
			} // foreach
		} // ReadAnchorElement


		// ******************************************************************************************************
		public static void WriteAnchorElement(XmlPartManagerBase partManager, ST_WrapDistance? distTValue, ST_WrapDistance? distBValue, ST_WrapDistance? distLValue, ST_WrapDistance? distRValue, bool simplePosValue, uint relativeHeightValue, bool behindDocValue, bool lockedValue, bool layoutInCellValue, bool? hiddenValue, bool allowOverlapValue)
		{
			// Attributes follow in a fixed order: the distances, then simplePos, relativeHeight,
			// behindDoc, locked, layoutInCell, hidden and allowOverlap.
			partManager.XmlWriteManager.WriteStartElement(anchor, _NamespacePrefix);

			string s;

			if (distTValue.HasValue)
			{
				// The value is known to be present here, so Nullable ToString returns the
				// ST_WrapDistance value's own ToString result. A null distance writes no
				// attribute, and reading it back gives null again.
				s = distTValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distT, s);
			}

			if (distBValue.HasValue)
			{
				s = distBValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distB, s);
			}

			if (distLValue.HasValue)
			{
				s = distLValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distL, s);
			}

			if (distRValue.HasValue)
			{
				s = distRValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distR, s);
			}

			// simplePos is written only when true. A false value is written as absence, which
			// ReadAnchorElement maps back to false.
			if (simplePosValue)
			{
				s = ST_OnOff.ToString(simplePosValue);
				partManager.XmlWriteManager.WriteAttribute(simplePos, s);
			}

			// relativeHeight is always written, even when it is 0, using the invariant culture to
			// match the invariant parse on reading.
			s = relativeHeightValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(relativeHeight, s);

			// behindDoc, locked and layoutInCell are written even when false, unlike simplePos.
			s = ST_OnOff.ToString(behindDocValue);
			partManager.XmlWriteManager.WriteAttribute(behindDoc, s);

			s = ST_OnOff.ToString(lockedValue);
			partManager.XmlWriteManager.WriteAttribute(locked, s);

			s = ST_OnOff.ToString(layoutInCellValue);
			partManager.XmlWriteManager.WriteAttribute(layoutInCell, s);

			// hidden is three-state. Null writes nothing, so a value read as absent stays absent,
			// while an explicit false is written out.
			if (hiddenValue.HasValue)
			{
				s = ST_OnOff.ToString((bool)hiddenValue);
				partManager.XmlWriteManager.WriteAttribute(hidden, s);
			}

			// allowOverlap is always written, whatever its value.
			s = ST_OnOff.ToString(allowOverlapValue);
			partManager.XmlWriteManager.WriteAttribute(allowOverlap, s);
		} // WriteAnchorElement


		// ******************************************************************************************************
		[Conditional(@"DEBUG")]
		public static void ReadCNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// The Conditional attribute removes calls to this method from builds without DEBUG
			// defined. The loop only resolves each attribute's strict name and discards the
			// result, reading no values.
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				attrQName.GetStrictQualifiedName(partManager.DocumentManager);
			} // foreach
		} // ReadCNvGraphicFramePrElement


		// ******************************************************************************************************
		public static void WriteCNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// The element is started with no attributes.
			partManager.XmlWriteManager.WriteStartElement(cNvGraphicFramePr, _NamespacePrefix);
		} // WriteCNvGraphicFramePrElement


		// ******************************************************************************************************
		public static void ReadDocPrElement(XmlPartManagerBase partManager, out ST_DrawingElementId idValue, out string nameValue, out string descrValue, out bool hiddenValue, out string titleValue)
		{
			// Parsing is delegated to the shared non-visual drawing properties reader in
			// DrawingMLMain. The docPr element name is passed so that reader works with this
			// namespace's element.
			DrawingMLMain.ReadCT_NonVisualDrawingPropsElement(partManager, docPr, out idValue, out nameValue, out descrValue, out hiddenValue, out titleValue);
		} // ReadDocPrElement


		// ******************************************************************************************************
		public static void WriteDocPrElement(XmlPartManagerBase partManager, ST_DrawingElementId idValue, string nameValue, string descrValue = null, bool hiddenValue = false, string titleValue = null)
		{
			// The optional parameters let callers give only the id and name. The remaining
			// properties default to null or false and are passed on to the shared writer.
			DrawingMLMain.WriteCT_NonVisualDrawingPropsElement(partManager, docPr, idValue, nameValue, descrValue, hiddenValue, titleValue);
		} // WriteDocPrElement


		// ******************************************************************************************************
		[Conditional(@"DEBUG")]
		public static void ReadE2oholderElement(XmlPartManagerBase partManager)
		{
			// As with ReadCNvGraphicFramePrElement, calls vanish outside DEBUG builds, and the
			// loop only resolves attribute names.
			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				attrQName.GetStrictQualifiedName(partManager.DocumentManager);
			} // foreach
		} // ReadE2oholderElement


		// ******************************************************************************************************
		public static void WriteE2oholderElement(XmlPartManagerBase partManager)
		{
			// The element is started with no attributes.
			partManager.XmlWriteManager.WriteStartElement(e2oholder, _NamespacePrefix);
		} // WriteE2oholderElement


		// ******************************************************************************************************
		public static void ReadEffectExtentElement(XmlPartManagerBase partManager, out ST_Coordinate lValue, out ST_Coordinate tValue, out ST_Coordinate rValue, out ST_Coordinate bValue)
		{
			// A missing side is returned as default(ST_Coordinate) rather than null, so callers
			// cannot tell an absent attribute from a default one.
			lValue = default(ST_Coordinate);
			tValue = default(ST_Coordinate);
			rValue = default(ST_Coordinate);
			bValue = default(ST_Coordinate);

			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				// The strict-name conversion lets the bare l, t, r and b constants match.
				string nsName = attrQName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (nsName)
				{
					case l:
						lValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case t:
						tValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case r:
						rValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case b:
						bValue = ST_Coordinate.Parse(attrVal.Value);
						break;
				}
			} // foreach
		} // ReadEffectExtentElement


		// ******************************************************************************************************
		public static void WriteEffectExtentElement(XmlPartManagerBase partManager, ST_Coordinate lValue, ST_Coordinate tValue, ST_Coordinate rValue, ST_Coordinate bValue)
		{
			// All four sides are always written, in l, t, r, b order, even when they hold default
			// values.
			partManager.XmlWriteManager.WriteStartElement(effectExtent, _NamespacePrefix);

			string s = lValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(l, s);

			s = tValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(t, s);

			s = rValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(r, s);

			s = bValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(b, s);
		} // WriteEffectExtentElement


		// ******************************************************************************************************
		public static void ReadEffectOffsetElement(XmlPartManagerBase partManager, out ST_Coordinate lValue, out ST_Coordinate tValue, out ST_Coordinate rValue, out ST_Coordinate bValue)
		{
			// This reads the same four attributes as ReadEffectExtentElement, for the effectOffset
			// element instead. Absent sides again come back as default(ST_Coordinate).
			lValue = default(ST_Coordinate);
			tValue = default(ST_Coordinate);
			rValue = default(ST_Coordinate);
			bValue = default(ST_Coordinate);

			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				string nsName = attrQName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (nsName)
				{
					case l:
						lValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case t:
						tValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case r:
						rValue = ST_Coordinate.Parse(attrVal.Value);
						break;

					case b:
						bValue = ST_Coordinate.Parse(attrVal.Value);
						break;
				}
			} // foreach
		} // ReadEffectOffsetElement


		// ******************************************************************************************************
		public static void WriteEffectOffsetElement(XmlPartManagerBase partManager, ST_Coordinate lValue, ST_Coordinate tValue, ST_Coordinate rValue, ST_Coordinate bValue)
		{
			// Identical to WriteEffectExtentElement except for the element name, and all four
			// sides are always written.
			partManager.XmlWriteManager.WriteStartElement(effectOffset, _NamespacePrefix);

			string s = lValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(l, s);

			s = tValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(t, s);

			s = rValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(r, s);

			s = bValue.ToString();
			partManager.XmlWriteManager.WriteAttribute(b, s);
		} // WriteEffectOffsetElement


		// ******************************************************************************************************
		public static void ReadExtentElement(XmlPartManagerBase partManager, out long cxValue, out long cyValue)
		{
			// A missing cx or cy is reported as 0.
			cxValue = 0L;
			cyValue = 0L;

			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				string nsName = attrQName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (nsName)
				{
					case cx:
						// The invariant culture keeps parsing independent of the machine locale.
						// Text that is not an integer throws a FormatException, and text out of
						// long range throws an OverflowException.
						cxValue = long.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;

					case cy:
						cyValue = long.Parse(attrVal.Value, CultureInfo.InvariantCulture);
						break;
				}
			} // foreach
		} // ReadExtentElement


		// ******************************************************************************************************
		public static void WriteExtentElement(XmlPartManagerBase partManager, long cxValue, long cyValue)
		{
			// Both dimensions are always written, even when they are 0.
			partManager.XmlWriteManager.WriteStartElement(extent, _NamespacePrefix);

			// The invariant-culture formatting matches the invariant parse in ReadExtentElement,
			// so a value such as 914400 round-trips unchanged.
			string s = cxValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(cx, s);

			s = cyValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(cy, s);
		} // WriteExtentElement


		// ******************************************************************************************************
		public static void ReadInlineElement(XmlPartManagerBase partManager, out ST_WrapDistance? distTValue, out ST_WrapDistance? distBValue, out ST_WrapDistance? distLValue, out ST_WrapDistance? distRValue)
		{
			// An inline element only carries the four wrap distances here. Any other attributes on
			// it are ignored by the switch.
			distTValue = null;
			distBValue = null;
			distLValue = null;
			distRValue = null;

			foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrQName = attrVal.AttributeName;

				string nsName = attrQName.GetStrictQualifiedName(partManager.DocumentManager);
				// Names are compared after strict conversion, the same way ReadAnchorElement
				// matches the same four distance constants.
				switch (nsName)
				{
					case distT:
						distTValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distB:
						distBValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distL:
						distLValue = ST_WrapDistance.Parse(attrVal.Value);
						break;

					case distR:
						distRValue = ST_WrapDistance.Parse(attrVal.Value);
						break;
				}
			} // foreach
		} // ReadInlineElement


		// ******************************************************************************************************
		public static void WriteInlineElement(XmlPartManagerBase partManager, ST_WrapDistance? distTValue, ST_WrapDistance? distBValue, ST_WrapDistance? distLValue, ST_WrapDistance? distRValue)
		{
			// This mirrors the distance handling of WriteAnchorElement. Each distance is written
			// only when it has a value, so nulls from ReadInlineElement round-trip as absent
			// attributes.
			partManager.XmlWriteManager.WriteStartElement(inline, _NamespacePrefix);

			string s;

			if (distTValue.HasValue)
			{
				s = distTValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distT, s);
			}

			if (distBValue.HasValue)
			{
				s = distBValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distB, s);
			}

			if (distLValue.HasValue)
			{
				s = distLValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distL, s);
			}

			if (distRValue.HasValue)
			{
				s = distRValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(distR, s);
			}
		} // WriteInlineElement
		#endregion
	} // DrawingMLWordProcessingDrawing
} // Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
