/*
 * Reads and writes the attributes of DrawingML shape, picture, connector, group and graphic-frame
 * elements, and of their property, lock and connection children, for any namespace that uses this
 * element set. A subclass passes its strict and transitional URIs to the constructor, which builds
 * every element name from the strict URI; GetNamespaceUri picks one of the two URIs by conformance
 * class. Each Read method expects the part manager's reader to sit on the element, sets its
 * outputs to defaults, then walks the current attributes, maps each name to its strict form and
 * overwrites the matching output. Each Write method starts the element under NamespacePrefix and
 * leaves children and the end tag to the caller. Most writers add an attribute only when its value
 * is present or differs from the reader's default, so that attribute reads back as the value that
 * caused it to be left out.
 */
using System.Diagnostics;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    /// <summary>
    /// A concrete drawing namespace derives from this class and passes its two URIs to the
    /// protected constructor. Every instance shares the attribute-name constants below and holds
    /// its own namespace-qualified element names.
    /// </summary>
    internal abstract class DrawingNamespaceDefinitionBase : XmlNamespaceDefinitionBase
    {
		#region Constants

		/// <summary>
		/// These are bare local attribute names. Readers compare them with the strict-qualified
		/// name of each attribute, and writers pass them to WriteAttribute unqualified, so one
		/// constant serves both directions.
		/// </summary>
		private const string bwMode_Attribute = "bwMode";
		private const string dpi_Attribute = "dpi";
		private const string flipH_Attribute = "flipH";
		private const string flipV_Attribute = "flipV";
		private const string fLocksText_Attribute = "fLocksText";
		private const string fPublished_Attribute = "fPublished";
		private const string id_Attribute = "id";
		private const string idx_Attribute = "idx";
		private const string macro_Attribute = "macro";
		private const string noAdjustHandles_Attribute = "noAdjustHandles";
		private const string noChangeArrowheads_Attribute = "noChangeArrowheads";
		private const string noChangeAspect_Attribute = "noChangeAspect";
		private const string noChangeShapeType_Attribute = "noChangeShapeType";
		private const string noEditPoints_Attribute = "noEditPoints";
		private const string noGrp_Attribute = "noGrp";
		private const string noMove_Attribute = "noMove";
		private const string noResize_Attribute = "noResize";
		private const string noRot_Attribute = "noRot";
		private const string noSelect_Attribute = "noSelect";
		private const string noUngrp_Attribute = "noUngrp";
		private const string preferRelativeResize_Attribute = "preferRelativeResize";
		private const string rot_Attribute = "rot";
		private const string rotWithShape_Attribute = "rotWithShape";
		private const string textlink_Attribute = "textlink";
		private const string txBox_Attribute = "txBox";

		#endregion Constants


		#region Members

		/// <summary>
		/// These are the two URIs this definition answers for. GetNamespaceUri chooses between
		/// them, while the element-name fields below are always built from the strict URI, whatever
		/// conformance is in use.
		/// </summary>
		protected readonly string NamespaceStrict, NamespaceTransitional;

		/// <summary>
		/// Each element name is the strict URI, a slash and the local name; a strict URI "S" gives
		/// blipFill = "S/blipFill". The names are handed to WriteStartElement, and cNvPr, stCxn and
		/// endCxn are also passed to the shared helpers.
		/// </summary>
		public readonly string blipFill;
		public readonly string cNvCxnSpPr;
		public readonly string cNvGraphicFramePr;
		public readonly string cNvGrpSpPr;
		public readonly string cNvPicPr;
		public readonly string cNvPr;
		public readonly string cNvSpPr;
		public readonly string cxnSp;
		public readonly string cxnSpLocks;
		public readonly string endCxn;
		public readonly string graphicFrame;
		public readonly string grpSp;
		public readonly string grpSpLocks;
		public readonly string grpSpPr;
		public readonly string nvCxnSpPr;
		public readonly string nvGraphicFramePr;
		public readonly string nvGrpSpPr;
		public readonly string nvPicPr;
		public readonly string nvSpPr;
		public readonly string pic;
		public readonly string sp;
		public readonly string spPr;
		public readonly string stCxn;
		public readonly string style;
		public readonly string txBody;
		public readonly string xfrm;

		#endregion Members


		#region Constructor

		/// <summary>
		/// A derived constructor must supply both URIs. The fields are readonly, so they are fixed
		/// once this constructor finishes, and each element name is concatenated once here rather
		/// than on every write.
		/// </summary>
		protected DrawingNamespaceDefinitionBase(string NamespaceStrict, string NamespaceTransitional)
        {
			// The parameters shadow the fields of the same name, so this. is needed to reach the
			// fields. The concatenations below read the parameter, which holds the same value.
			this.NamespaceStrict = NamespaceStrict;
			this.NamespaceTransitional = NamespaceTransitional;

			// initialize the namespaces
			this.blipFill = NamespaceStrict + "/blipFill";
			this.cNvCxnSpPr = NamespaceStrict + "/cNvCxnSpPr";
			this.cNvGraphicFramePr = NamespaceStrict + "/cNvGraphicFramePr";
			this.cNvGrpSpPr = NamespaceStrict + "/cNvGrpSpPr";
			this.cNvPicPr = NamespaceStrict + "/cNvPicPr";
			this.cNvPr = NamespaceStrict + "/cNvPr";
			this.cNvSpPr = NamespaceStrict + "/cNvSpPr";
			this.cxnSp = NamespaceStrict + "/cxnSp";
			this.cxnSpLocks = NamespaceStrict + "/cxnSpLocks";
			this.endCxn = NamespaceStrict + "/endCxn";
			this.graphicFrame = NamespaceStrict + "/graphicFrame";
			this.grpSp = NamespaceStrict + "/grpSp";
			this.grpSpLocks = NamespaceStrict + "/grpSpLocks";
			this.grpSpPr = NamespaceStrict + "/grpSpPr";
			this.nvCxnSpPr = NamespaceStrict + "/nvCxnSpPr";
			this.nvGraphicFramePr = NamespaceStrict + "/nvGraphicFramePr";
			this.nvGrpSpPr = NamespaceStrict + "/nvGrpSpPr";
			this.nvPicPr = NamespaceStrict + "/nvPicPr";
			this.nvSpPr = NamespaceStrict + "/nvSpPr";
			this.pic = NamespaceStrict + "/pic";
			this.sp = NamespaceStrict + "/sp";
			this.spPr = NamespaceStrict + "/spPr";
			this.stCxn = NamespaceStrict + "/stCxn";
			this.style = NamespaceStrict + "/style";
			this.txBody = NamespaceStrict + "/txBody";
			this.xfrm = NamespaceStrict + "/xfrm";
        }

		#endregion Constructor


		#region Methods

		/// <summary>
		/// Sealed, so every drawing namespace maps conformance the same way: transitional and
		/// strict each select the matching URI.
		/// </summary>
		public sealed override string GetNamespaceUri(ST_ConformanceClass conformance)
		{
			// The switch covers the two named conformance classes explicitly and routes everything
			// else to the default branch.
			switch (conformance)
			{
				case ST_ConformanceClass.transitional: return this.NamespaceTransitional;
				case ST_ConformanceClass.strict: return this.NamespaceStrict;
				// Any other value, such as an integer cast to the enum, yields the transitional
				// URI instead of throwing.
				default: return NamespaceTransitional;
			}
		}

        /// <summary>
        /// Shared reader for connection references, used by ReadStCxnElement and ReadEndCxnElement.
        /// Both outputs start at 0, so an absent attribute reads as 0. WriteCT_ConnectionElement
        /// also treats 0 as absent and skips it, so the two stay symmetric.
        /// </summary>
        private void ReadCT_ConnectionElement(
			XmlPartManagerBase partManager, string elementName, 
			out uint idValue, out uint idxValue)
		{
			// initialize values to be read from the document
			idValue = 0;
			idxValue = 0;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				// Attribute names are mapped to their strict form through the document manager
				// before matching, so the switch can compare them with the bare local names in the
				// constants. Unlisted attributes are ignored. If a name occurs twice, the later
				// one overwrites the earlier.
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case id_Attribute:
						// uint.Parse with the invariant culture takes a non-negative decimal
						// integer no larger than 4294967295. "-1" or "4294967296" throws
						// OverflowException, non-numeric text throws FormatException, and either
						// exception propagates out of this reader.
						idValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;

					case idx_Attribute:
						idxValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}

		/// <summary>
		/// Writes the stCxn or endCxn start tag with its id and idx attributes, leaving out any
		/// that equal 0. For example, ids 5 and 0 emit only id="5", and reading that element back
		/// gives idx 0 again.
		/// </summary>
		private void WriteCT_ConnectionElement(
			XmlPartManagerBase partManager, string elementName, 
			uint idValue = 0, uint idxValue = 0)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

			
			// write the attributes
			string attributeValueString;
			if (idValue != 0)
			{
				attributeValueString = idValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(id_Attribute, attributeValueString);
			}

			if (idxValue != 0)
			{
				attributeValueString = idxValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(idx_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Static because it needs only the constants and the given part manager. The cxnSp,
		/// graphicFrame, pic and sp writers all call it, so they leave out macro under the same
		/// rule.
		/// </summary>
		public static void WriteMacroAttribute(XmlPartManagerBase partManager, string value)
		{
			// Both null and "" are skipped, so an empty macro is never written. Readers that
			// default macro to null or to "" therefore get the same result they would for a
			// missing attribute.
			if (string.IsNullOrEmpty(value))
				return;

			partManager.XmlWriteManager.WriteAttribute(macro_Attribute, value);
		}

		/// <summary>
		/// Unlike most readers here, the outputs are nullable. A caller can tell an absent dpi or
		/// rotWithShape from an explicit value and hand both back to WriteBlipFillElement
		/// unchanged.
		/// </summary>
		public void ReadBlipFillElement(
			XmlPartManagerBase partManager,
			out uint? dpiValue, out bool? rotWithShapeValue)
		{
			// initialize values to be read from the document
			dpiValue = null;
			rotWithShapeValue = null;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case dpi_Attribute:
						// Parsed like the connection ids, as an invariant decimal uint, so
						// malformed or out-of-range text throws.
						dpiValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;

					case rotWithShape_Attribute:
						// ST_OnOff.ParseBool turns the on/off attribute text into a bool; which
						// spellings it accepts is decided inside ST_OnOff.
						rotWithShapeValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Writes each attribute whenever its nullable value is present, even when that value is
		/// dpi 0 or rotWithShape false. A value that ReadBlipFillElement returned is therefore
		/// reproduced, and only null leaves the attribute out.
		/// </summary>
		public void WriteBlipFillElement(XmlPartManagerBase partManager, uint? dpiValue, bool? rotWithShapeValue)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.blipFill, NamespacePrefix);


			// write the attributes
			string attributeValueString;
			// This compares with null rather than 0, which is why an explicit dpi of 0 is still
			// emitted.
			if (dpiValue != null)
			{
				attributeValueString = dpiValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(dpi_Attribute, attributeValueString);
			}

			if (rotWithShapeValue != null)
			{
				// ST_OnOff.ToString renders the bool in the on/off text form the readers parse
				// with ST_OnOff.ParseBool.
				attributeValueString = ST_OnOff.ToString(rotWithShapeValue.Value);
				partManager.XmlWriteManager.WriteAttribute(rotWithShape_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Conditional("DEBUG") makes the compiler remove every call to this method in builds
		/// without the DEBUG symbol. In DEBUG builds it maps each attribute name to its strict form
		/// but matches none, and it returns no values.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadCNvCxnSpPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		/// <summary>
		/// Emits only the start tag, with no attributes. Like every writer here it does not end the
		/// element, so the caller writes any children and then closes it.
		/// </summary>
		public void WriteCNvCxnSpPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cNvCxnSpPr, NamespacePrefix);
		}

		/// <summary>
		/// This is the same DEBUG-only attribute walk as ReadCNvCxnSpPrElement, and it recognizes
		/// no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadCNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteCNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cNvGraphicFramePr, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for cNvGrpSpPr; calls disappear from builds without DEBUG.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadCNvGrpSpPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteCNvGrpSpPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cNvGrpSpPr, NamespacePrefix);
		}

		/// <summary>
		/// preferRelativeResize starts at true, so an element without the attribute reads as true.
		/// True is also the one value WriteCNvPicPrElement leaves out.
		/// </summary>
		public void ReadCNvPicPrElement(
			XmlPartManagerBase partManager,
			out bool preferRelativeResizeValue)
		{
			// initialize values to be read from the document
			preferRelativeResizeValue = true;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case preferRelativeResize_Attribute:
						preferRelativeResizeValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Mirror of ReadCNvPicPrElement. The parameter defaults to true and only false is written,
		/// so false round-trips as an explicit attribute and true round-trips as no attribute.
		/// </summary>
		public void WriteCNvPicPrElement(
			XmlPartManagerBase partManager,
			bool preferRelativeResizeValue = true)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cNvPicPr, NamespacePrefix);


			// write the attributes
			string attributeValueString;
			// Within this branch the value is always false, so the text written is ST_OnOff's
			// rendering of false.
			if (preferRelativeResizeValue == false)
			{
				attributeValueString = ST_OnOff.ToString(preferRelativeResizeValue);
				partManager.XmlWriteManager.WriteAttribute(preferRelativeResize_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Delegates to DrawingMLMain's reader for non-visual drawing properties and passes this
		/// namespace's cNvPr name. Id, name, descr, hidden and title are therefore read by the same
		/// code for every subclass.
		/// </summary>
		public void ReadCNvPrElement(
			XmlPartManagerBase partManager,
			out ST_DrawingElementId idValue,
			out string nameValue,
			out string descrValue,
			out bool hiddenValue,
			out string titleValue)
		{
			DrawingMLMain.ReadCT_NonVisualDrawingPropsElement(
				partManager,
				this.cNvPr,
				out idValue,
				out nameValue,
				out descrValue,
				out hiddenValue,
				out titleValue);
		}

		/// <summary>
		/// Write counterpart of ReadCNvPrElement. Descr, hidden and title default to null, false
		/// and null, and DrawingMLMain.WriteCT_NonVisualDrawingPropsElement decides how each one is
		/// emitted.
		/// </summary>
		public void WriteCNvPrElement(
			XmlPartManagerBase partManager,
			ST_DrawingElementId idValue,
			string nameValue,
			string descrValue = null,
			bool hiddenValue = false,
			string titleValue = null)
		{
			DrawingMLMain.WriteCT_NonVisualDrawingPropsElement(
				partManager,
				this.cNvPr,
				idValue,
				nameValue,
				descrValue,
				hiddenValue,
				titleValue);
		}

		/// <summary>
		/// txBox defaults to false when it is absent, which matches WriteCNvSpPrElement writing it
		/// only when true.
		/// </summary>
		public void ReadCNvSpPrElement(
			XmlPartManagerBase partManager,
			out bool txBoxValue)
		{
			// initialize values to be read from the document
			txBoxValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case txBox_Attribute:
						txBoxValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		public void WriteCNvSpPrElement(
			XmlPartManagerBase partManager,
			bool txBoxValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cNvSpPr, NamespacePrefix);


			// write the attributes
			if (txBoxValue == true)
			{
				// Reached only for true, so ST_OnOff.ToString always receives true here.
				string attributeValueString = ST_OnOff.ToString(txBoxValue);
				partManager.XmlWriteManager.WriteAttribute(txBox_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// For cxnSp, macro defaults to null and fPublished to false when the attributes are
		/// missing. ReadGraphicFrameElement reads the same pair with the same defaults, and
		/// ReadPicElement differs only by starting macro at "".
		/// </summary>
		public void ReadCxnSpElement(
			XmlPartManagerBase partManager,
			out string macroValue,
			out bool fPublishedValue)
		{
			// initialize values to be read from the document
			macroValue = null;
			// Starting at false pairs with the writers, which emit fPublished only when it is
			// true.
			fPublishedValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case macro_Attribute:
						macroValue = attributeValue.Value;
						break;

					case fPublished_Attribute:
						fPublishedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Attributes are written in the order macro, then fPublished. Macro goes through
		/// WriteMacroAttribute, and fPublished appears only when true, matching the reader's false
		/// default.
		/// </summary>
		public void WriteCxnSpElement(
			XmlPartManagerBase partManager,
			string macroValue = null,
			bool fPublishedValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cxnSp, NamespacePrefix);


			// write the attributes
			string attributeValueString = macroValue;
			WriteMacroAttribute(partManager, attributeValueString);

			// If fPublished were written unconditionally, a false value would come back as an
			// explicit attribute that the source element never had.
			if (fPublishedValue == true)
			{
				attributeValueString = ST_OnOff.ToString(fPublishedValue);
				partManager.XmlWriteManager.WriteAttribute(fPublished_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// All ten lock flags start false, so only attributes present in the element can turn a
		/// lock on. An element whose only lock attribute is noMove, set to a true value, yields
		/// noMoveValue true and the other nine false.
		/// </summary>
		public void ReadCxnSpLocksElement(
			XmlPartManagerBase partManager,
			out bool noGrpValue, out bool noSelectValue, out bool noRotValue, out bool noChangeAspectValue, out bool noMoveValue,
			out bool noResizeValue, out bool noEditPointsValue, out bool noAdjustHandlesValue, out bool noChangeArrowheadsValue,
			out bool noChangeShapeTypeValue)
		{
			// initialize values to be read from the document
			noGrpValue = noSelectValue = noRotValue = noChangeAspectValue = noMoveValue =
				noResizeValue = noEditPointsValue = noAdjustHandlesValue = noChangeArrowheadsValue =
				noChangeShapeTypeValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case noGrp_Attribute:
						noGrpValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noSelect_Attribute:
						noSelectValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noRot_Attribute:
						noRotValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noChangeAspect_Attribute:
						noChangeAspectValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noMove_Attribute:
						noMoveValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noResize_Attribute:
						noResizeValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noEditPoints_Attribute:
						noEditPointsValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noAdjustHandles_Attribute:
						noAdjustHandlesValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noChangeArrowheads_Attribute:
						noChangeArrowheadsValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noChangeShapeType_Attribute:
						noChangeShapeTypeValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Writes the locks in a fixed order and skips every false flag. All defaults produce a
		/// bare cxnSpLocks start tag, and passing noRotValue: true alone writes just the noRot
		/// attribute.
		/// </summary>
		public void WriteCxnSpLocksElement(
			XmlPartManagerBase partManager,
			bool noGrpValue = false, bool noSelectValue = false, bool noRotValue = false, bool noChangeAspectValue = false, bool noMoveValue = false,
			bool noResizeValue = false, bool noEditPointsValue = false, bool noAdjustHandlesValue = false, bool noChangeArrowheadsValue = false,
			bool noChangeShapeTypeValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.cxnSpLocks, NamespacePrefix);


			// write the attributes
			string attributeValueString;
			// Each flag below follows the same test, so the attribute order in the output follows
			// these blocks and not the order of the arguments.
			if (noGrpValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noGrpValue);
				partManager.XmlWriteManager.WriteAttribute(noGrp_Attribute, attributeValueString);
			}

			if (noSelectValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noSelectValue);
				partManager.XmlWriteManager.WriteAttribute(noSelect_Attribute, attributeValueString);
			}

			if (noRotValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noRotValue);
				partManager.XmlWriteManager.WriteAttribute(noRot_Attribute, attributeValueString);
			}

			if (noChangeAspectValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noChangeAspectValue);
				partManager.XmlWriteManager.WriteAttribute(noChangeAspect_Attribute, attributeValueString);
			}

			if (noMoveValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noMoveValue);
				partManager.XmlWriteManager.WriteAttribute(noMove_Attribute, attributeValueString);
			}

			if (noResizeValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noResizeValue);
				partManager.XmlWriteManager.WriteAttribute(noResize_Attribute, attributeValueString);
			}

			if (noEditPointsValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noEditPointsValue);
				partManager.XmlWriteManager.WriteAttribute(noEditPoints_Attribute, attributeValueString);
			}

			if (noAdjustHandlesValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noAdjustHandlesValue);
				partManager.XmlWriteManager.WriteAttribute(noAdjustHandles_Attribute, attributeValueString);
			}

			if (noChangeArrowheadsValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noChangeArrowheadsValue);
				partManager.XmlWriteManager.WriteAttribute(noChangeArrowheads_Attribute, attributeValueString);
			}

			if (noChangeShapeTypeValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noChangeShapeTypeValue);
				partManager.XmlWriteManager.WriteAttribute(noChangeShapeType_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Reads the end connection reference through the shared connection reader; both outputs
		/// are 0 when the attributes are absent.
		/// </summary>
		public void ReadEndCxnElement(XmlPartManagerBase partManager, out uint idValue, out uint idxValue)
		{
			this.ReadCT_ConnectionElement(partManager, this.endCxn, out idValue, out idxValue);
		}

		/// <summary>
		/// Passing 0 for either argument leaves that attribute out, so WriteEndCxnElement(pm)
		/// writes a bare endCxn start tag.
		/// </summary>
		public void WriteEndCxnElement(XmlPartManagerBase partManager, uint idValue = 0, uint idxValue = 0)
		{
			this.WriteCT_ConnectionElement(partManager, this.endCxn, idValue, idxValue);
		}

		/// <summary>
		/// Reads the graphicFrame attributes with the same defaults as ReadCxnSpElement: macro null
		/// and fPublished false.
		/// </summary>
		public void ReadGraphicFrameElement(
			XmlPartManagerBase partManager,
			out string macroValue,
			out bool fPublishedValue)
		{
			// initialize values to be read from the document
			macroValue = null;
			fPublishedValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case macro_Attribute:
						macroValue = attributeValue.Value;
						break;

					case fPublished_Attribute:
						fPublishedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Applies the same attribute rules as WriteCxnSpElement to the graphicFrame element name.
		/// </summary>
		public void WriteGraphicFrameElement(
			XmlPartManagerBase partManager,
			string macroValue = null,
			bool fPublishedValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.graphicFrame, NamespacePrefix);


			// write the attributes
			string attributeValueString = macroValue;
			WriteMacroAttribute(partManager, attributeValueString);

			if (fPublishedValue == true)
			{
				attributeValueString = ST_OnOff.ToString(fPublishedValue);
				partManager.XmlWriteManager.WriteAttribute(fPublished_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// DEBUG-only attribute walk for grpSp that recognizes no attribute; calls vanish from
		/// other builds.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadGrpSpElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteGrpSpElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.grpSp, NamespacePrefix);
		}

		/// <summary>
		/// The group lock set adds noUngrp and omits noEditPoints, noAdjustHandles,
		/// noChangeArrowheads and noChangeShapeType, which ReadCxnSpLocksElement does read. All
		/// seven start false, so missing attributes mean unlocked.
		/// </summary>
		public void ReadGrpSpLocksElement(
			XmlPartManagerBase partManager,
			out bool noGrpValue, out bool noUngrpValue, out bool noSelectValue, out bool noRotValue,
			out bool noChangeAspectValue, out bool noMoveValue, out bool noResizeValue)
		{
			// initialize values to be read from the document
			noGrpValue = noUngrpValue = noSelectValue = noRotValue =
				noChangeAspectValue = noMoveValue = noResizeValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case noGrp_Attribute:
						noGrpValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noUngrp_Attribute:
						noUngrpValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noSelect_Attribute:
						noSelectValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noRot_Attribute:
						noRotValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noChangeAspect_Attribute:
						noChangeAspectValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noMove_Attribute:
						noMoveValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case noResize_Attribute:
						noResizeValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Writes only the true flags, in declaration order. A read followed by a write keeps every
		/// lock that was on, while explicit false attributes are dropped because they equal the
		/// default.
		/// </summary>
		public void WriteGrpSpLocksElement(
			XmlPartManagerBase partManager,
			bool noGrpValue = false, bool noUngrpValue = false, bool noSelectValue = false, 
			bool noRotValue = false, bool noChangeAspectValue = false, bool noMoveValue = false, 
			bool noResizeValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.grpSpLocks, NamespacePrefix);


			// write the attributes
			string attributeValueString;
			if (noGrpValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noGrpValue);
				partManager.XmlWriteManager.WriteAttribute(noGrp_Attribute, attributeValueString);
			}

			if (noUngrpValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noUngrpValue);
				partManager.XmlWriteManager.WriteAttribute(noUngrp_Attribute, attributeValueString);
			}

			if (noSelectValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noSelectValue);
				partManager.XmlWriteManager.WriteAttribute(noSelect_Attribute, attributeValueString);
			}

			if (noRotValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noRotValue);
				partManager.XmlWriteManager.WriteAttribute(noRot_Attribute, attributeValueString);
			}

			if (noChangeAspectValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noChangeAspectValue);
				partManager.XmlWriteManager.WriteAttribute(noChangeAspect_Attribute, attributeValueString);
			}

			if (noMoveValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noMoveValue);
				partManager.XmlWriteManager.WriteAttribute(noMove_Attribute, attributeValueString);
			}

			if (noResizeValue == true)
			{
				attributeValueString = ST_OnOff.ToString(noResizeValue);
				partManager.XmlWriteManager.WriteAttribute(noResize_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// bwMode stays null when absent, which lets WriteGrpSpPrElement leave it out. When
		/// present, ParseAttributeEnumValue converts the text and is also given
		/// ST_BlackWhiteMode.clr.
		/// </summary>
		public void ReadGrpSpPrElement(
			XmlPartManagerBase partManager,
			out ST_BlackWhiteMode? bwModeValue)
		{
			// initialize values to be read from the document
			bwModeValue = null;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case bwMode_Attribute:
						
						// A repeated bwMode attribute would replace the earlier result, as with
						// every other attribute in these loops.
						bwModeValue = ParseAttributeEnumValue<ST_BlackWhiteMode>(
							attributeValue.Value, ST_BlackWhiteMode.clr);

						break;
				}
			}
		}

		/// <summary>
		/// Writes bwMode only when a value is supplied; any non-null mode, clr included, is
		/// written.
		/// </summary>
		public void WriteGrpSpPrElement(
			XmlPartManagerBase partManager,
			ST_BlackWhiteMode? bwModeValue = null)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.grpSpPr, NamespacePrefix);


			// write the attributes
			if (bwModeValue != null)
			{
				// GetEnumAttributeString produces the attribute text for the enum value, and this
				// reader's counterpart parses that text with ParseAttributeEnumValue.
				string attributeValueString = GetEnumAttributeString(bwModeValue.Value);
				partManager.XmlWriteManager.WriteAttribute(bwMode_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// DEBUG-only attribute walk for nvCxnSpPr that recognizes no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadNvCxnSpPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteNvCxnSpPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.nvCxnSpPr, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for nvGraphicFramePr; calls vanish from other builds.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteNvGraphicFramePrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.nvGraphicFramePr, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for nvGrpSpPr that recognizes no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadNvGrpSpPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteNvGrpSpPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.nvGrpSpPr, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for nvPicPr that recognizes no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadNvPicPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteNvPicPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.nvPicPr, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for nvSpPr that recognizes no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadNvSpPrElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteNvSpPrElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.nvSpPr, NamespacePrefix);
		}

		/// <summary>
		/// Unlike the other readers, this one starts macro at "" rather than null.
		/// WriteMacroAttribute skips both, so a pic without macro is written back without one
		/// either way.
		/// </summary>
		public void ReadPicElement(
			XmlPartManagerBase partManager,
			out string macroValue,
			out bool fPublishedValue)
		{
			// initialize values to be read from the document
			macroValue = "";
			fPublishedValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case macro_Attribute:
						macroValue = attributeValue.Value;
						break;

					case fPublished_Attribute:
						fPublishedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// The macro parameter defaults to "" to match ReadPicElement, and WriteMacroAttribute
		/// drops it. fPublished is added only when true.
		/// </summary>
		public void WritePicElement(
			XmlPartManagerBase partManager,
			string macroValue = "",
			bool fPublishedValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.pic, NamespacePrefix);


			// write the attributes
			string attributeValueString = macroValue;
			WriteMacroAttribute(partManager, attributeValueString);

			if (fPublishedValue == true)
			{
				attributeValueString = ST_OnOff.ToString(fPublishedValue);
				partManager.XmlWriteManager.WriteAttribute(fPublished_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// sp carries four attributes. fLocksText defaults to true when absent, fPublished defaults
		/// to false, and macro and textlink default to null.
		/// </summary>
		public void ReadSpElement(
			XmlPartManagerBase partManager,
			out string macroValue,
			out string textlinkValue,
			out bool fLocksTextValue, out bool fPublishedValue)
		{
			// initialize values to be read from the document
			macroValue = textlinkValue = null;
			// The true default pairs with WriteSpElement writing fLocksText only when it is false.
			fLocksTextValue = true;
			fPublishedValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case macro_Attribute:
						macroValue = attributeValue.Value;
						break;

					case textlink_Attribute:
						textlinkValue = attributeValue.Value;
						break;

					case fLocksText_Attribute:
						fLocksTextValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case fPublished_Attribute:
						fPublishedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Writes macro, textlink, fLocksText and fPublished in that order. Macro goes through
		/// WriteMacroAttribute, and the two flags are written only when they differ from the
		/// reader's defaults.
		/// </summary>
		public void WriteSpElement(
			XmlPartManagerBase partManager,
			string macroValue = null,
			string textlinkValue = null,
			bool fLocksTextValue = true,
			bool fPublishedValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.sp, NamespacePrefix);


			// write the attributes
			string attributeValueString = macroValue;
			WriteMacroAttribute(partManager, attributeValueString);

			attributeValueString = textlinkValue;
			partManager.XmlWriteManager.WriteAttribute(textlink_Attribute, attributeValueString);

			// Only false is written, because a missing fLocksText reads back as true.
			if (fLocksTextValue == false)
			{
				attributeValueString = ST_OnOff.ToString(fLocksTextValue);
				partManager.XmlWriteManager.WriteAttribute(fLocksText_Attribute, attributeValueString);
			}

			if (fPublishedValue == true)
			{
				attributeValueString = ST_OnOff.ToString(fPublishedValue);
				partManager.XmlWriteManager.WriteAttribute(fPublished_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Same bwMode handling as ReadGrpSpPrElement, applied to spPr: null when absent, otherwise
		/// the parsed enum value.
		/// </summary>
		public void ReadSpPrElement(
			XmlPartManagerBase partManager,
			out ST_BlackWhiteMode? bwModeValue)
		{
			// initialize values to be read from the document
			bwModeValue = null;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case bwMode_Attribute:
						
						bwModeValue = ParseAttributeEnumValue<ST_BlackWhiteMode>(
							attributeValue.Value, ST_BlackWhiteMode.clr);

						break;
				}
			}
		}

		/// <summary>
		/// Same bwMode handling as WriteGrpSpPrElement: the attribute is written only for a
		/// non-null mode.
		/// </summary>
		public void WriteSpPrElement(
			XmlPartManagerBase partManager,
			ST_BlackWhiteMode? bwModeValue = null)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.spPr, NamespacePrefix);


			// write the attributes
			if (bwModeValue != null)
			{
				string attributeValueString = GetEnumAttributeString(bwModeValue.Value);
				partManager.XmlWriteManager.WriteAttribute(bwMode_Attribute, attributeValueString);
			}
		}

		/// <summary>
		/// Start-connection counterpart of ReadEndCxnElement, which passes the stCxn name to the
		/// shared reader.
		/// </summary>
		public void ReadStCxnElement(XmlPartManagerBase partManager, out uint idValue, out uint idxValue)
		{
			this.ReadCT_ConnectionElement(partManager, this.stCxn, out idValue, out idxValue);
		}

		/// <summary>
		/// Passing 0 for id or idx leaves that attribute out, as with WriteEndCxnElement.
		/// </summary>
		public void WriteStCxnElement(XmlPartManagerBase partManager, uint idValue = 0, uint idxValue = 0)
		{
			this.WriteCT_ConnectionElement(partManager, this.stCxn, idValue, idxValue);
		}

		/// <summary>
		/// DEBUG-only attribute walk for style that recognizes no attribute.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadStyleElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteStyleElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.style, NamespacePrefix);
		}

		/// <summary>
		/// DEBUG-only attribute walk for txBody; calls disappear from builds without DEBUG.
		/// </summary>
		[Conditional("DEBUG")]
		public void ReadTxBodyElement(XmlPartManagerBase partManager)
		{
			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					default:
						break;
				}
			}
		}

		public void WriteTxBodyElement(XmlPartManagerBase partManager)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.txBody, NamespacePrefix);
		}

		/// <summary>
		/// Rotation starts at ST_Angle.FromDegrees(0) and both flips at false, so an xfrm with no
		/// attributes reads as unrotated and unflipped.
		/// </summary>
		public void ReadXfrmElement(
			XmlPartManagerBase partManager,
			out ST_Angle rotValue,
			out bool flipHValue, out bool flipVValue)
		{
			// initialize values to be read from the document
			rotValue = ST_Angle.FromDegrees(0); 
			flipHValue = flipVValue = false;


			// read attributes
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string strictAttributeName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

				switch (strictAttributeName)
				{
					case rot_Attribute:
						// ST_Angle.Parse converts the rot text; the accepted format and any error
						// on bad text belong to ST_Angle.
						rotValue = ST_Angle.Parse(attributeValue.Value);
						break;

					case flipH_Attribute:
						flipHValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;

					case flipV_Attribute:
						flipVValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		/// <summary>
		/// Writes rot, flipH and flipV in that order, each only when it differs from the default
		/// that ReadXfrmElement returns.
		/// </summary>
		public void WriteXfrmElement(
			XmlPartManagerBase partManager,
			ST_Angle rotValue = default(ST_Angle), bool flipHValue = false, bool flipVValue = false)
		{
			// write the element with the given local name in the Read-Only namespace prefix as in the namespace definition
			partManager.XmlWriteManager.WriteStartElement(this.xfrm, NamespacePrefix);


			// write the attributes
			string attributeValueString;
			// Compares the degree value rather than the struct, so any angle whose ToDegrees() is
			// 0 is left out. A nonzero angle is written with ST_Angle.ToString.
			if (rotValue.ToDegrees() != 0)
			{
				attributeValueString = rotValue.ToString();
				partManager.XmlWriteManager.WriteAttribute(rot_Attribute, attributeValueString);
			}

			// The flips follow the same rule as the lock flags: only true is written, since a
			// missing flip reads back as false.
			if (flipHValue == true)
			{
				attributeValueString = ST_OnOff.ToString(flipHValue);
				partManager.XmlWriteManager.WriteAttribute(flipH_Attribute, attributeValueString);
			}

			if (flipVValue == true)
			{
				attributeValueString = ST_OnOff.ToString(flipVValue);
				partManager.XmlWriteManager.WriteAttribute(flipV_Attribute, attributeValueString);
			}
		}
		#endregion Methods
    }
}
