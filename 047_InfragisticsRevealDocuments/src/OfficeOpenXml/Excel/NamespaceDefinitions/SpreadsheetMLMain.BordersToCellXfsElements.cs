#region Using Directives

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Globalization;

#endregion // Using Directives

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	/// <summary>
	/// Class central to parsing and writing SpreasheetML documents.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// This class provides all the methods for parsing and outputting the content of 
	/// parts and relationships based on the SpreadsheetMLMain namespace. Methods come 
	/// in pairs prefixed with "Read" and "Write" that can either read/parse or write/output
	/// information.
	/// </para>
	/// </remarks>
	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region Methods

		#region ReadBordersElement

        public static void ReadBordersElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint? countValue
			)
		{
			countValue = null;

			// Only "count" is read; other attributes are ignored. A value that is not a valid
			// unsigned number makes uint.Parse throw.
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (qualifiedName == count_Attribute)
				{
					countValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadBordersElement

		#region WriteBordersElement

		/// <summary>
		/// Writes "borders" element.
		/// </summary>
		public static void WriteBordersElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint? countValue = null
			)
		{
            partManager.XmlWriteManager.WriteStartElement(
              borders, null);

			// Null leaves out "count"; zero is written as "0", unlike the zero handling in
			// WriteBrkElement.
			if (countValue != null)
			{
				string attributeValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					count_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteBordersElement

		#region ReadBottomElement

		/// <summary>
		/// Reads "bottom" element.
		/// </summary>
		public static void ReadBottomElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out ST_BorderStyle styleValue
			)
		{
            // Bottom shares its layout with the other border sides, so reading goes through the
            // common CT_BorderPr reader under the "bottom" name.
            ReadCT_BorderPrElement(
				partManager,
                bottom,
				out styleValue
				);
		}

		#endregion // ReadBottomElement

		#region WriteBottomElement

		/// <summary>
		/// Writes "bottom" element.
		/// </summary>
		public static void WriteBottomElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			ST_BorderStyle styleValue = ST_BorderStyle.none
			)
		{
            // The default style none is passed through to the shared writer.
            WriteCT_BorderPrElement(
				partManager,
                bottom,
				styleValue
				);
		}

		#endregion // WriteBottomElement

		#region ReadBrkElement

		/// <summary>
		/// Reads "brk" element.
		/// </summary>
		public static void ReadBrkElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint idValue,
			out uint? minValue,
			out uint? maxValue,
			out bool manValue,
			out bool ptValue
			)
		{
			// Defaults for a brk with no attributes: id 0, no min or max, man and pt false, the
			// same values WriteBrkElement leaves out.
			idValue = 0;
			minValue = null;
			maxValue = null;
			manValue = false;
			ptValue = false;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
					case id_Attribute:
						idValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case min_Attribute:
						minValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case max_Attribute:
						maxValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case man_Attribute:
						manValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case pt_Attribute:
						ptValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		#endregion // ReadBrkElement

		#region WriteBrkElement

		/// <summary>
		/// Writes "brk" element.
		/// </summary>
		public static void WriteBrkElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint idValue = 0,
			uint? minValue = null,
			uint? maxValue = null,
			bool manValue = false,
			bool ptValue = false
			)
		{
            partManager.XmlWriteManager.WriteStartElement(
              brk, null);

			string attributeValue;
			// Zero is the default id and is not written; ReadBrkElement starts idValue at 0, so it
			// round-trips.
			if (idValue != 0)
            {
                attributeValue = idValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					id_Attribute,
					attributeValue);
			}

			// A null or zero min is left out, so a read of a written zero comes back as null
			// rather than 0.
			if (minValue != null && minValue != 0)
			{
				attributeValue = minValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					min_Attribute,
					attributeValue);
			}

			// Same rule as min: zero and null both omit the attribute, and reading back gives
			// null.
			if (maxValue != null && maxValue != 0)
			{
				attributeValue = maxValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					max_Attribute,
					attributeValue);
			}

			if (manValue)
			{
				attributeValue = ST_OnOff.ToString(manValue);
                partManager.XmlWriteManager.WriteAttribute(
					man_Attribute,
					attributeValue);
			}

			if (ptValue)
			{
				attributeValue = ST_OnOff.ToString(ptValue);
                partManager.XmlWriteManager.WriteAttribute(
					pt_Attribute,
					attributeValue);
            }
		}

		#endregion // WriteBrkElement

		#region ReadCalcPrElement

        public static void ReadCalcPrElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint? calcIdValue,
            out ST_CalcMode calcModeValue,
			out bool fullCalcOnLoadValue,
			out ST_RefMode refModeValue,
			out bool iterateValue,
			out uint iterateCountValue,
			out double iterateDeltaValue,
			out bool fullPrecisionValue,
			out bool calcCompletedValue,
			out bool calcOnSaveValue,
			out bool concurrentCalcValue,
			out uint? concurrentManualCountValue,
			out bool? forceFullCalcValue
			)
		{
			// These starting values match the write defaults in WriteCalcPrElement, so an
			// attribute left out on write reads back as the same value. Changing one side without
			// the other breaks the round trip.
			calcIdValue = null;
            calcModeValue = ST_CalcMode.auto;
			fullCalcOnLoadValue = false;
			refModeValue = ST_RefMode.A1;
			iterateValue = false;
            iterateCountValue = defaultIterateCountValue;
            iterateDeltaValue = defaultIterateDeltaValue;
			fullPrecisionValue = true;
			calcCompletedValue = true;
			calcOnSaveValue = true;
			concurrentCalcValue = true;
			concurrentManualCountValue = null;
			forceFullCalcValue = null;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
					case calcId_Attribute:
						calcIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case calcMode_Attribute:
						// The current value is passed as the fallback, so a value the enum parser
						// does not accept leaves the default auto in place.
						calcModeValue = ParseAttributeEnumValue(
                            attributeValue.Value,
                            calcModeValue);
						break;
					case fullCalcOnLoad_Attribute:
						fullCalcOnLoadValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case refMode_Attribute:
                        // Falls back to A1, the default, when the value is not accepted.
                        refModeValue = ParseAttributeEnumValue(
							attributeValue.Value,
							refModeValue);
						break;
					case iterate_Attribute:
						iterateValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case iterateCount_Attribute:
						iterateCountValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case iterateDelta_Attribute:
                        // Invariant culture keeps the decimal separator a period whatever the
                        // thread culture is, for example "0.001" and not "0,001".
                        iterateDeltaValue = double.Parse(
                            attributeValue.Value,
                            CultureInfo.InvariantCulture);
						break;
					case fullPrecision_Attribute:
						fullPrecisionValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case calcCompleted_Attribute:
						calcCompletedValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case calcOnSave_Attribute:
						calcOnSaveValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case concurrentCalc_Attribute:
						concurrentCalcValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case concurrentManualCount_Attribute:
						concurrentManualCountValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case forceFullCalc_Attribute:
						forceFullCalcValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		#endregion // ReadCalcPrElement

		#region WriteCalcPrElement

		public static void WriteCalcPrElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint? calcIdValue = null,
            ST_CalcMode calcModeValue = ST_CalcMode.auto,
			bool fullCalcOnLoadValue = false,
			ST_RefMode refModeValue = ST_RefMode.A1,
			bool iterateValue = false,
            uint iterateCountValue = defaultIterateCountValue,
            double iterateDeltaValue = defaultIterateDeltaValue,
			bool fullPrecisionValue = true,
			bool calcCompletedValue = true,
			bool calcOnSaveValue = true,
			bool concurrentCalcValue = true,
			uint? concurrentManualCountValue = null,
			bool? forceFullCalcValue = null
			)
		{
            partManager.XmlWriteManager.WriteStartElement(
              calcPr, null);

			string attributeValue;
			// Null means no calcId; zero is a real value and is written.
			if (calcIdValue != null)
			{
				attributeValue = calcIdValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					calcId_Attribute,
					attributeValue);
			}

            if (calcModeValue != ST_CalcMode.auto)
			{
                attributeValue = GetEnumAttributeString(calcModeValue);
                partManager.XmlWriteManager.WriteAttribute(
					calcMode_Attribute,
					attributeValue);
			}

			if (fullCalcOnLoadValue)
			{
				attributeValue = ST_OnOff.ToString(fullCalcOnLoadValue);
                partManager.XmlWriteManager.WriteAttribute(
					fullCalcOnLoad_Attribute,
					attributeValue);
			}

            if (refModeValue != ST_RefMode.A1)
			{
                attributeValue = GetEnumAttributeString(refModeValue);

                partManager.XmlWriteManager.WriteAttribute(
					refMode_Attribute,
					attributeValue);
			}

			if (iterateValue)
			{
				attributeValue = ST_OnOff.ToString(iterateValue);
                partManager.XmlWriteManager.WriteAttribute(
					iterate_Attribute,
					attributeValue);
			}

            if (iterateCountValue != defaultIterateCountValue)
			{
				attributeValue = iterateCountValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					iterateCount_Attribute,
					attributeValue);
			}

            // An exact comparison with the default; any value that differs in even the last bit is
            // written.
            if (iterateDeltaValue != defaultIterateDeltaValue)
			{
                // The "R" round-trip format writes enough digits for double.Parse in
                // ReadCalcPrElement to give back the same double.
                attributeValue = iterateDeltaValue.ToString("R", CultureInfo.InvariantCulture);

                partManager.XmlWriteManager.WriteAttribute(
					iterateDelta_Attribute,
					attributeValue);
			}
			
			// These four settings default to true, so only false is written; ReadCalcPrElement
			// starts them at true.
			if (!fullPrecisionValue)
			{
				attributeValue = ST_OnOff.ToString(fullPrecisionValue);
                partManager.XmlWriteManager.WriteAttribute(
					fullPrecision_Attribute,
					attributeValue);
			}

			if (!calcCompletedValue)
			{
				attributeValue = ST_OnOff.ToString(calcCompletedValue);
                partManager.XmlWriteManager.WriteAttribute(
					calcCompleted_Attribute,
					attributeValue);
			}

			if (!calcOnSaveValue)
			{
				attributeValue = ST_OnOff.ToString(calcOnSaveValue);
                partManager.XmlWriteManager.WriteAttribute(
					calcOnSave_Attribute,
					attributeValue);
			}

			if (!concurrentCalcValue)
			{
				attributeValue = ST_OnOff.ToString(concurrentCalcValue);
                partManager.XmlWriteManager.WriteAttribute(
					concurrentCalc_Attribute,
					attributeValue);
			}

			if (concurrentManualCountValue != null)
			{
				attributeValue = concurrentManualCountValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(
					concurrentManualCount_Attribute,
					attributeValue);
			}

			// Null means the attribute is left out, while both true and false are written and read
			// back as set, keeping three states.
			if (forceFullCalcValue != null)
			{
                attributeValue = ST_OnOff.ToString(forceFullCalcValue.Value);
                partManager.XmlWriteManager.WriteAttribute(
					forceFullCalc_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteCalcPrElement

		#region ReadCalculatedColumnFormulaElement

		/// <summary>
		/// Reads "calculatedColumnFormula" element.
		/// </summary>
		public static void ReadCalculatedColumnFormulaElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out string value,
			out bool arrayValue
			)
		{
			// Shared table formula reader under the calculatedColumnFormula element name; value is
			// the formula text and arrayValue its array flag.
			ReadCT_TableFormulaElement(
				partManager,
				calculatedColumnFormula,
				out value,
				out arrayValue
				);
		}

		#endregion // ReadCalculatedColumnFormulaElement

		#region WriteCalculatedColumnFormulaElement

		/// <summary>
		/// Writes "calculatedColumnFormula" element.
		/// </summary>
		public static void WriteCalculatedColumnFormulaElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			string value,
			bool arrayValue = false
			)
		{
			// The shared table formula writer handles this element under its own name.
			WriteCT_TableFormulaElement(
				partManager,
				calculatedColumnFormula,
				value,
				arrayValue
				);
		}

		#endregion // WriteCalculatedColumnFormulaElement

		#region ReadCElement

		public static void ReadCElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out string rValue,
			out uint sValue,
			out ST_CellType tValue,
			out uint cmValue,
			out uint vmValue,
			out bool phValue
			)
		{
			// The default type is n and the numeric indexes default to 0, the same values
			// WriteCElement leaves out.
			rValue = null;
			sValue = 0;
			tValue = ST_CellType.n;
			cmValue = 0;
			vmValue = 0;
			phValue = false;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
					case "r":
						rValue = attributeValue.Value;
						break;
					case "s":
						sValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					// The "t" value goes through ParseST_CellTypeValue rather than the generic
					// enum parser; an unknown value falls back to the number type n instead of
					// failing.
					case "t":
						// Parse further down for perf reasons.
						tValue = ParseST_CellTypeValue(attributeValue.Value);
						
						break;
					case cm_Attribute:
						cmValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case vm_Attribute:
						vmValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case ph_Attribute:
						phValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		// Perf
		public static ST_CellType ParseST_CellTypeValue(string value)
		{
			// Literal switch over the cell type codes. Any value not listed, including null or
			// empty, maps to n, the same type assumed when "t" is absent, so the writer's omission
			// of n round-trips.
			switch (value)
			{
				case "b": return ST_CellType.b;
				case "d": return ST_CellType.d;
				case "e": return ST_CellType.e;
				case "n": return ST_CellType.n;
				case "s": return ST_CellType.s;
				case "str": return ST_CellType.str;
				case "inlineStr": return ST_CellType.inlineStr;
				default: return ST_CellType.n;
			}
		}

		#endregion // ReadCElement

		#region WriteCElement

		public static void WriteCElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			string rValue,
			uint sValue = 0,
			ST_CellType tValue = ST_CellType.n,
			uint cmValue = 0,
			uint vmValue = 0,
			bool phValue = false
			)
		{
			// Uses the local-name write calls with literal names for "c", "r", "s" and "t", unlike
			// the other writers that pass namespace-qualified names.
			partManager.XmlWriteManager.WriteStartElementLocal("c");

			// "r" is always written, even when rValue is null; only the remaining attributes are
			// skipped at their defaults.
			partManager.XmlWriteManager.WriteAttributeLocal(
				"r",
				rValue);

			if (sValue != 0)
			{
				partManager.XmlWriteManager.WriteAttributeLocal(
					"s",
					sValue.ToString(CultureInfo.InvariantCulture));
			}

			// n is the default cell type, so it is left out; ReadCElement restores n when "t" is
			// missing.
			if (tValue != ST_CellType.n)
			{
				// Call the fast write method of this enum.
				partManager.XmlWriteManager.WriteAttributeLocal(
					"t",
					XLOpenXmlUtilities.ToStringFast(tValue));
			}

			if (cmValue != 0)
			{
				partManager.XmlWriteManager.WriteAttributeLocal(
					cm_Attribute,
					cmValue.ToString(CultureInfo.InvariantCulture));
			}

			if (vmValue != 0)
			{
				partManager.XmlWriteManager.WriteAttributeLocal(
					vm_Attribute,
					vmValue.ToString(CultureInfo.InvariantCulture));
			}

			if (phValue)
			{
				partManager.XmlWriteManager.WriteAttributeLocal(
					ph_Attribute,
					ST_OnOff.ToString(phValue));
			}
		}

		#endregion // WriteCElement

		#region ReadCellElement

		/// <summary>
		/// Reads "cell" element.
		/// </summary>
		public static void ReadCellElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out string rValue,
			out ST_CellType tValue,
			out uint vmValue
			)
		{
			// Unlike ReadCElement, "t" goes through the generic enum parser, keeping n when the
			// value is not accepted.
			rValue = null;
			tValue = ST_CellType.n;
			vmValue = 0;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
					case "r":
						rValue = attributeValue.Value;
						break;
					case "t":
						tValue = ParseAttributeEnumValue(
							attributeValue.Value,
							tValue);
						break;
					case vm_Attribute:
						vmValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}

		#endregion // ReadCellElement

		#region WriteCellElement

		/// <summary>
		/// Writes "cell" element.
		/// </summary>
		public static void WriteCellElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			string rValue = null,
			ST_CellType tValue = ST_CellType.n,
			uint vmValue = 0
			)
		{
			partManager.XmlWriteManager.WriteStartElement(
			  cell, null);

			// "r" is written with no null check, as in WriteCElement.
			string attributeValue = rValue;
			partManager.XmlWriteManager.WriteAttribute(
				"r",
				attributeValue);

			if (tValue != ST_CellType.n)
			{
				attributeValue = XLOpenXmlUtilities.ToStringFast(tValue);
				partManager.XmlWriteManager.WriteAttribute(
					"t",
					attributeValue);
			}

			if (vmValue != 0)
			{
				attributeValue = vmValue.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					vm_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteCellElement

		#region ReadCellStyleElement

		/// <summary>
		/// Reads "cellStyle" element.
		/// </summary>
		public static void ReadCellStyleElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint xfIdValue,
			out string nameValue,
			out uint? builtinIdValue,
			out uint? iLevelValue,
			out bool hiddenValue,
			out bool customBuiltinValue
			)
		{
			// xfId defaults to 0 when missing, while builtinId and iLevel stay null so a present
			// zero can be told apart from an absent attribute.
			nameValue = null;
			xfIdValue = 0;
			builtinIdValue = null;
			iLevelValue = null;
			hiddenValue = false;
			customBuiltinValue = false;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
					case name_Attribute:
						// The name is unescaped on read; WriteCellStyleElement escapes it with
						// EscapeVString, so the two must stay matched.
						nameValue = UnescapeVString(attributeValue.Value, false);
						break;
					case xfId_Attribute:
						xfIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case builtinId_Attribute:
						builtinIdValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case iLevel_Attribute:
						iLevelValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						break;
					case hidden_Attribute:
						hiddenValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
					case customBuiltin_Attribute:
						customBuiltinValue = ST_OnOff.ParseBool(attributeValue.Value);
						break;
				}
			}
		}

		#endregion // ReadCellStyleElement

		#region WriteCellStyleElement

		/// <summary>
		/// Writes "cellStyle" element.
		/// </summary>
		public static void WriteCellStyleElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint xfIdValue,
			string nameValue = null,
			uint? builtinIdValue = null,
			uint? iLevelValue = null,
			bool hiddenValue = false,
			bool customBuiltinValue = false
			)
		{
			partManager.XmlWriteManager.WriteStartElement(
			  cellStyle, null);

			// name and xfId are always written; the other attributes are left out at their
			// defaults.
			string attributeValue = EscapeVString(nameValue);

			partManager.XmlWriteManager.WriteAttribute(
				name_Attribute,
				attributeValue);

			attributeValue = xfIdValue.ToString(CultureInfo.InvariantCulture);

			partManager.XmlWriteManager.WriteAttribute(
				xfId_Attribute,
				attributeValue);

			// Null leaves out builtinId and iLevel; zero is written.
			if (builtinIdValue != null)
			{
				attributeValue = builtinIdValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					builtinId_Attribute,
					attributeValue);
			}

			if (iLevelValue != null)
			{
				attributeValue = iLevelValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					iLevel_Attribute,
					attributeValue);
			}

			if (hiddenValue)
			{
				attributeValue = ST_OnOff.ToString(hiddenValue);
				partManager.XmlWriteManager.WriteAttribute(
					hidden_Attribute,
					attributeValue);
			}

			if (customBuiltinValue)
			{
				attributeValue = ST_OnOff.ToString(customBuiltinValue);
				partManager.XmlWriteManager.WriteAttribute(
					customBuiltin_Attribute,
					attributeValue);
            }
		}

		#endregion // WriteCellStyleElement

		#region ReadCellStylesElement

		/// <summary>
		/// Reads "cellStyles" element.
		/// </summary>
		public static void ReadCellStylesElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint? countValue
			)
		{
			// Same count-only read as the borders element; a malformed count throws.
			countValue = null;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (qualifiedName == count_Attribute)
				{
					countValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadCellStylesElement

		#region WriteCellStylesElement

		/// <summary>
		/// Writes "cellStyles" element.
		/// </summary>
		public static void WriteCellStylesElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint? countValue = null
			)
		{
			partManager.XmlWriteManager.WriteStartElement(
			  cellStyles, null);

			if (countValue != null)
			{
				string attributeValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					count_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteCellStylesElement

		#region ReadCellStyleXfsElement

		/// <summary>
		/// Reads "cellStyleXfs" element.
		/// </summary>
		public static void ReadCellStyleXfsElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint? countValue
			)
		{
			// Same count-only read; null means the list has no count attribute.
			countValue = null;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (qualifiedName == count_Attribute)
				{
					countValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadCellStyleXfsElement

		#region WriteCellStyleXfsElement

		/// <summary>
		/// Writes "cellStyleXfs" element.
		/// </summary>
		public static void WriteCellStyleXfsElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint? countValue = null
			)
		{
			partManager.XmlWriteManager.WriteStartElement(
			  cellStyleXfs, null);

			if (countValue != null)
			{
				string attributeValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					count_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteCellStyleXfsElement

		#region ReadCellXfsElement

		/// <summary>
		/// Reads "cellXfs" element.
		/// </summary>
		public static void ReadCellXfsElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			out uint? countValue
			)
		{
			// Same count-only read as the other style lists.
			countValue = null;

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attributeValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				if (qualifiedName == count_Attribute)
				{
					countValue = uint.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
				}
			}
		}

		#endregion // ReadCellXfsElement

		#region WriteCellXfsElement

		/// <summary>
		/// Writes "cellXfs" element.
		/// </summary>
		public static void WriteCellXfsElement(
			XmlPartManagerBase partManager,

			// Element is down here because it really doesn't have any relationship with the 
			// preceding parameter list and allows it to be formatted nicely.
			uint? countValue = null
			)
		{
			partManager.XmlWriteManager.WriteStartElement(
			  cellXfs, null);

			// Zero is written; only null leaves out count.
			if (countValue != null)
			{
				string attributeValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(
					count_Attribute,
					attributeValue);
			}
		}

		#endregion // WriteCellXfsElement

		#endregion // Methods
	}
}
