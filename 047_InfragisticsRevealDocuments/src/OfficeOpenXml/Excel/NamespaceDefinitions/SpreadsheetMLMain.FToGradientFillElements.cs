/*
 * Reads and writes attributes and text for one group of SpreadsheetML elements: the f, fgColor,
 * fileSharing, fileVersion, fill, fills, filterColumn, filter, filters, firstFooter, firstHeader,
 * font, fonts, formula, formula1, formula2 and gradientFill elements. Each Read method first sets
 * every out parameter to its schema default. It then walks the current element's attributes from
 * partManager.XmlReadManager and overwrites the matching outputs. Each Write method opens the
 * element on partManager.XmlWriteManager and writes the attributes in a fixed order, leaving out
 * most booleans and enums that hold their default. Some elements share a content type, so their
 * methods only pass their element name to a shared CT_ or XmlString helper.
 */
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	using System;
	using System.Diagnostics;
	using System.Globalization;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.Spreadsheet;

	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region Schema Reading/Writing Methods

		#region f Element

		/// <summary>
		/// Parses a cell formula element. Every output starts at the value the reader treats as the
		/// default, so an attribute missing from the XML leaves that default in place. The element
		/// text is read last, after the attribute loop has seen any xml:space setting.
		/// </summary>
		public static void ReadFElement(XmlPartManagerBase partManager,
		 out ST_CellFormulaType tValue, out bool acaValue, out string refValue, out bool dt2DValue, out bool dtrValue, out bool del1Value, out bool del2Value, out string r1Value, out string r2Value, out bool caValue, out uint? siValue, out bool bxValue, out string value)
		{
			// These defaults match the values that WriteFElement leaves out. A round trip
			// therefore gives back the same values whether or not an attribute was written.
			tValue = ST_CellFormulaType.normal;
			acaValue = false;
			refValue = null;
			dt2DValue = false;
			dtrValue = false;
			del1Value = false;
			del2Value = false;
			r1Value = null;
			r2Value = null;
			caValue = false;
			siValue = null;
			bxValue = false;

			// Stays false unless xml:space is present and equals "preserve". It decides below
			// whether the element text is trimmed.
			bool preserveSpace = false;
			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				// Attribute names are compared in the strict qualified form that the document
				// manager returns. Any name not matched by a case is skipped silently, because the
				// switch has no default branch. If the same name occurs twice, the later value
				// wins.
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					// This case is a string literal, while the others use named constants. The
					// formula type keeps its default of normal until this attribute is seen.
					case @"t":
						tValue = ParseAttributeEnumValue<ST_CellFormulaType>(attrValue.Value, tValue);
						break;
				
					case aca_Attribute:
						acaValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case ref_Attribute:
						refValue = attrValue.Value;
						break;
				
					case dt2D_Attribute:
						dt2DValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case dtr_Attribute:
						dtrValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case del1_Attribute:
						del1Value = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case del2_Attribute:
						del2Value = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case r1_Attribute:
						r1Value = attrValue.Value;
						break;
				
					case r2_Attribute:
						r2Value = attrValue.Value;
						break;
				
					case ca_Attribute:
						caValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case si_Attribute:
						// UInt32.Parse throws on text that is not a number, or that is outside 0
						// through 4294967295. A bad si value aborts the whole read rather than
						// being skipped.
						siValue = UInt32.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case bx_Attribute:
						bxValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					// The xml:space attribute is matched by its namespace URI followed by the
					// local name, because that is the form GetStrictQualifiedName is compared
					// against here.
					case @"http://www.w3.org/XML/1998/namespace/space":
						preserveSpace = attrValue.Value == @"preserve";
						break;

				}
		
			}
		
			// The text can be null, so the trim below is guarded. Without preserve, " SUM(A1:A3) "
			// becomes "SUM(A1:A3)". With xml:space="preserve" it is kept exactly as written.
			value = partManager.XmlReadManager.CurrentElementValue;
        
			if (value != null && !preserveSpace)
			{
				value = value.Trim();
			}

		}

		/// <summary>
		/// Writes a cell formula element. Each optional attribute is left out when it equals the
		/// default that ReadFElement assigns, so the output stays small and reads back the same.
		/// The parameter order mirrors the out parameters of the reader.
		/// </summary>
		public static void WriteFElement(
		    XmlPartManagerBase partManager, 
            string value, 
            ST_CellFormulaType tValue = ST_CellFormulaType.normal,            
            bool acaValue = false,            
            string refValue = default(string),            
            bool dt2DValue = false,            
            bool dtrValue = false,            
            bool del1Value = false,            
            bool del2Value = false,            
            string r1Value = default(string),            
            string r2Value = default(string),            
            bool caValue = false,            
            uint? siValue = default(uint?),            
            bool bxValue = false)
		{
			// Only the start tag is written here. Nothing in this method closes the element, so
			// the attributes and the value are written into the open element.
			partManager.XmlWriteManager.WriteStartElement(f);


			string strValue;
        
			if (tValue != ST_CellFormulaType.normal)
			{
				strValue = GetEnumAttributeString(tValue);
				partManager.XmlWriteManager.WriteAttribute(@"t", strValue);
			}

			if (acaValue)
			{
				strValue = ST_OnOff.ToString(acaValue);
				partManager.XmlWriteManager.WriteAttribute(aca_Attribute, strValue);
			}

			// Unlike the boolean and enum attributes, ref, r1 and r2 are passed to WriteAttribute
			// without a null check. What happens for a null value is decided by WriteAttribute.
			strValue = refValue;
			partManager.XmlWriteManager.WriteAttribute(ref_Attribute, strValue);


			if (dt2DValue)
			{
				strValue = ST_OnOff.ToString(dt2DValue);
				partManager.XmlWriteManager.WriteAttribute(dt2D_Attribute, strValue);
			}

			if (dtrValue)
			{
				strValue = ST_OnOff.ToString(dtrValue);
				partManager.XmlWriteManager.WriteAttribute(dtr_Attribute, strValue);
			}

			if (del1Value)
			{
				strValue = ST_OnOff.ToString(del1Value);
				partManager.XmlWriteManager.WriteAttribute(del1_Attribute, strValue);
			}

			if (del2Value)
			{
				strValue = ST_OnOff.ToString(del2Value);
				partManager.XmlWriteManager.WriteAttribute(del2_Attribute, strValue);
			}

			strValue = r1Value;
			partManager.XmlWriteManager.WriteAttribute(r1_Attribute, strValue);


			strValue = r2Value;
			partManager.XmlWriteManager.WriteAttribute(r2_Attribute, strValue);


			if (caValue)
			{
				strValue = ST_OnOff.ToString(caValue);
				partManager.XmlWriteManager.WriteAttribute(ca_Attribute, strValue);
			}

			// si is written only when a value is present. It uses the invariant culture, as the
			// reader does, so the digits read back on any machine.
			if (siValue.HasValue)
			{
				strValue = siValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(si_Attribute, strValue);
			}

			if (bxValue)
			{
				strValue = ST_OnOff.ToString(bxValue);
				partManager.XmlWriteManager.WriteAttribute(bx_Attribute, strValue);
			}

			if (value != null)
			{
				// xml:space="preserve" is added only when the first or last character is
				// whitespace. For example, " A1+1" needs it, or ReadFElement would trim the
				// leading space. "A1 + 1" does not need it, since trimming only affects the ends.
				// An empty string skips the check, because indexing value[0] would throw.
				if (!String.IsNullOrEmpty(value)
					&& (Char.IsWhiteSpace(value[0]) || Char.IsWhiteSpace(value[value.Length - 1])))
				{
					XmlNamespace.WriteSpacePreserveAttribute(partManager.XmlWriteManager);
				}

				partManager.XmlWriteManager.WriteValue(value);
			}
		}
		#endregion // f Element


		#region fgColor Element

		/// <summary>
		/// fgColor shares the CT_Color content type, so this method only supplies the element name
		/// to the shared color reader.
		/// </summary>
		public static void ReadFgColorElement(
		    XmlPartManagerBase partManager, 
            out bool? autoValue, 
            out uint? indexedValue, 
            out ST_UnsignedIntHex? rgbValue, 
            out uint? themeValue, 
            out double tintValue)
		{
			ReadCT_ColorElement(partManager, fgColor, out autoValue, out indexedValue, out rgbValue, out themeValue, out tintValue);
		}

		/// <summary>
		/// Same as the reader: it delegates to WriteCT_ColorElement with the fgColor element name.
		/// Any defaults left unset are passed through as null or 0.
		/// </summary>
		public static void WriteFgColorElement(
		    XmlPartManagerBase partManager, 
            bool? autoValue = default(bool?), 
            uint? indexedValue = default(uint?), 
            ST_UnsignedIntHex? rgbValue = default(ST_UnsignedIntHex?), 
            uint? themeValue = default(uint?), 
            double tintValue = default(double))
		{
			WriteCT_ColorElement(partManager, fgColor, autoValue, indexedValue, rgbValue, themeValue, tintValue);
		}

		#endregion // fgColor Element


		#region fileSharing Element

		/// <summary>
		/// This overload reads the older fileSharing form, where the reservation password is a
		/// 16-bit value. The caller picks this overload or the hash-based one by the set of out
		/// parameters it passes.
		/// </summary>
		public static void ReadFileSharingElement(
		    XmlPartManagerBase partManager, 
            out string userNameValue, 
            out bool readOnlyRecommendedValue, 
            out ushort reservationPasswordValue)
		{

			// The password defaults to 0 when the attribute is absent.
			readOnlyRecommendedValue = false;
			userNameValue = null;
			reservationPasswordValue = 0;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case readOnlyRecommended_Attribute:
						readOnlyRecommendedValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case userName_Attribute:
						userNameValue = attrValue.Value;
						break;
				
					case reservationPassword_Attribute:
						// The attribute text is turned into a ushort by
						// ST_UnsignedShortHex.ParseUShort.
						reservationPasswordValue = ST_UnsignedShortHex.ParseUShort(attrValue.Value);
						break;

				}

			}


		}

		/// <summary>
		/// Writes the older fileSharing form. The reservationPassword attribute is always written,
		/// even when the value is 0. It is formatted through ST_UnsignedShortHex so it matches what
		/// ReadFileSharingElement parses.
		/// </summary>
		public static void WriteFileSharingElement(
		    XmlPartManagerBase partManager, 
            string userNameValue, 
            bool readOnlyRecommendedValue = false, 
            ushort reservationPasswordValue = 0)
		{
			partManager.XmlWriteManager.WriteStartElement(fileSharing);


			string strValue;

			if (readOnlyRecommendedValue)
			{
				strValue = ST_OnOff.ToString(readOnlyRecommendedValue);
				partManager.XmlWriteManager.WriteAttribute(readOnlyRecommended_Attribute, strValue);
			}

			// userName is written with no null check, like the other string attributes in this
			// file.
			strValue = userNameValue;
			partManager.XmlWriteManager.WriteAttribute(userName_Attribute, strValue);


			strValue = (new ST_UnsignedShortHex(reservationPasswordValue)).ToString();
			partManager.XmlWriteManager.WriteAttribute(reservationPassword_Attribute, strValue);
		}

		/// <summary>
		/// This overload reads the hash-based fileSharing form. It takes an algorithm name, a hash
		/// and salt as bytes, and an optional spin count. All of them stay null when their
		/// attributes are absent.
		/// </summary>
		public static void ReadFileSharingElement(
		    XmlPartManagerBase partManager, 
            out string userNameValue, 
            out bool readOnlyRecommendedValue, 
            out string algorithmNameValue, 
            out byte[] hashValueValue, 
            out byte[] saltValueValue, 
            out uint? spinCountValue)
		{

			readOnlyRecommendedValue = false;
			userNameValue = null;
			algorithmNameValue = null;
			hashValueValue = null;
			saltValueValue = null;
			spinCountValue = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case readOnlyRecommended_Attribute:
						readOnlyRecommendedValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case userName_Attribute:
						userNameValue = attrValue.Value;
						break;
				
					case algorithmName_Attribute:
						algorithmNameValue = attrValue.Value;
						break;
				
					case hashValue_Attribute:
						// Convert.FromBase64String throws a FormatException on text that is not
						// valid Base64. A bad hash or salt therefore stops the read instead of
						// giving null.
						hashValueValue = Convert.FromBase64String(attrValue.Value);
						break;
				
					case saltValue_Attribute:
						saltValueValue = Convert.FromBase64String(attrValue.Value);
						break;
				
					case spinCount_Attribute:
						spinCountValue = UInt32.Parse(attrValue.Value);
						break;

				}

			}


		}

		/// <summary>
		/// Writes the hash-based fileSharing form. The hash and salt are Base64-encoded and written
		/// only when they are non-null. The spin count is written only when it has a value, so the
		/// hash-based overload of ReadFileSharingElement gets back null for any of them that was
		/// skipped.
		/// </summary>
		public static void WriteFileSharingElement(
		    XmlPartManagerBase partManager, 
            string userNameValue, 
            bool readOnlyRecommendedValue = false, 
            string algorithmNameValue = default(string), 
            byte[] hashValueValue = default(byte[]), 
            byte[] saltValueValue = default(byte[]), 
            uint? spinCountValue = default(uint?))
		{
			partManager.XmlWriteManager.WriteStartElement(fileSharing);


			string strValue;

			if (readOnlyRecommendedValue)
			{
				strValue = ST_OnOff.ToString(readOnlyRecommendedValue);
				partManager.XmlWriteManager.WriteAttribute(readOnlyRecommended_Attribute, strValue);
			}

			strValue = userNameValue;
			partManager.XmlWriteManager.WriteAttribute(userName_Attribute, strValue);


			strValue = algorithmNameValue;
			partManager.XmlWriteManager.WriteAttribute(algorithmName_Attribute, strValue);


			if (hashValueValue != null)
			{
				strValue = Convert.ToBase64String(hashValueValue);
				partManager.XmlWriteManager.WriteAttribute(hashValue_Attribute, strValue);
			}

			if (saltValueValue != null)
			{
				strValue = Convert.ToBase64String(saltValueValue);
				partManager.XmlWriteManager.WriteAttribute(saltValue_Attribute, strValue);
			}

			if (spinCountValue.HasValue)
			{
				strValue = spinCountValue.Value.ToString();
				partManager.XmlWriteManager.WriteAttribute(spinCount_Attribute, strValue);
			}
		}
		#endregion // fileSharing Element


		#region fileVersion Element

		/// <summary>
		/// Reads the fileVersion attributes as raw strings, without parsing them. Any attribute
		/// that is missing stays null.
		/// </summary>
		public static void ReadFileVersionElement(
		    XmlPartManagerBase partManager, 
            out string appNameValue, 
            out string lastEditedValue, 
            out string lowestEditedValue, 
            out string rupBuildValue, 
            out string codeNameValue)
		{

			appNameValue = null;
			lastEditedValue = null;
			lowestEditedValue = null;
			rupBuildValue = null;
			codeNameValue = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case appName_Attribute:
						appNameValue = attrValue.Value;
						break;
				
					case lastEdited_Attribute:
						lastEditedValue = attrValue.Value;
						break;
				
					case lowestEdited_Attribute:
						lowestEditedValue = attrValue.Value;
						break;
				
					case rupBuild_Attribute:
						rupBuildValue = attrValue.Value;
						break;
				
					case codeName_Attribute:
						codeNameValue = attrValue.Value;
						break;

				}

			}

		}

		/// <summary>
		/// Writes all five fileVersion attributes in a fixed order. There is no default check, so
		/// each one is passed to WriteAttribute even when it is null.
		/// </summary>
		public static void WriteFileVersionElement(
		    XmlPartManagerBase partManager, 
            string appNameValue = default(string), 
            string lastEditedValue = default(string), 
            string lowestEditedValue = default(string), 
            string rupBuildValue = default(string), 
            string codeNameValue = default(string))
		{
			partManager.XmlWriteManager.WriteStartElement(fileVersion);


			string strValue;

			strValue = appNameValue;
			partManager.XmlWriteManager.WriteAttribute(appName_Attribute, strValue);


			strValue = lastEditedValue;
			partManager.XmlWriteManager.WriteAttribute(lastEdited_Attribute, strValue);


			strValue = lowestEditedValue;
			partManager.XmlWriteManager.WriteAttribute(lowestEdited_Attribute, strValue);


			strValue = rupBuildValue;
			partManager.XmlWriteManager.WriteAttribute(rupBuild_Attribute, strValue);


			strValue = codeNameValue;
			partManager.XmlWriteManager.WriteAttribute(codeName_Attribute, strValue);
		}
		#endregion // fileVersion Element


		#region fill Element

		/// <summary>
		/// [Conditional("DEBUG")] removes every call to this method from builds where DEBUG is not
		/// defined. The switch has no cases, so in DEBUG builds the loop only resolves each
		/// attribute name and does nothing with it.
		/// </summary>
		[Conditional(@"DEBUG")]
		public static void ReadFillElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

				}
			}
		}


		/// <summary>
		/// fill has no attributes, so this only opens the element. Any child content is written
		/// into it after this returns.
		/// </summary>
		public static void WriteFillElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(fill);

		}
		#endregion // fill Element


		#region fills Element

		/// <summary>
		/// fills carries only an optional count. It stays null when the attribute is missing and is
		/// parsed with the invariant culture when present.
		/// </summary>
		public static void ReadFillsElement(XmlPartManagerBase partManager, out uint? countValue)
		{
			countValue = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
				
					case count_Attribute:
						countValue = UInt32.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;

				}
			}
		}

		/// <summary>
		/// count is written only when it has a value, so a null count reads back as null.
		/// </summary>
		public static void WriteFillsElement(XmlPartManagerBase partManager, uint? countValue = default(uint?))
		{
			partManager.XmlWriteManager.WriteStartElement(fills);


			string strValue;

			if (countValue.HasValue)
			{
				strValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, strValue);
			}
		}
		#endregion // fills Element


		#region filterColumn Element

		/// <summary>
		/// The showButton default is true, unlike the other booleans in this file. A filterColumn
		/// with no showButton attribute therefore reads as showing its button. colId defaults to 0
		/// when it is absent.
		/// </summary>
		public static void ReadFilterColumnElement(
		    XmlPartManagerBase partManager, 
            out uint colIdValue, 
            out bool hiddenButtonValue, 
            out bool showButtonValue)
		{
			colIdValue = 0;
			hiddenButtonValue = false;
			showButtonValue = true;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case colId_Attribute:
						colIdValue = UInt32.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case hiddenButton_Attribute:
						hiddenButtonValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case showButton_Attribute:
						showButtonValue = ST_OnOff.ParseBool(attrValue.Value);
						break;

				}

			}
		}

		/// <summary>
		/// colId is required and always written. Each boolean is written only when it differs from
		/// its default.
		/// </summary>
		public static void WriteFilterColumnElement(
		    XmlPartManagerBase partManager, 
            uint colIdValue, 
            bool hiddenButtonValue = false, 
            bool showButtonValue = true)
		{
			partManager.XmlWriteManager.WriteStartElement(filterColumn);


			string strValue;

			strValue = colIdValue.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(colId_Attribute, strValue);


			if (hiddenButtonValue)
			{
				strValue = ST_OnOff.ToString(hiddenButtonValue);
				partManager.XmlWriteManager.WriteAttribute(hiddenButton_Attribute, strValue);
			}

			// The test is inverted because showButton defaults to true. With showButtonValue
			// false, the attribute is written from ST_OnOff.ToString(false). With true it is left
			// out, and the reader's default gives true back.
			if (!showButtonValue)
			{
				strValue = ST_OnOff.ToString(showButtonValue);
				partManager.XmlWriteManager.WriteAttribute(showButton_Attribute, strValue);
			}

		}
		#endregion // filterColumn Element


		#region filter Element

		/// <summary>
		/// Reads the single val attribute of a filter element. It stays null when the attribute is
		/// absent.
		/// </summary>
		public static void ReadFilterElement(XmlPartManagerBase partManager, out string valValue)
		{
			valValue = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
				
					case val_Attribute:
						valValue = attrValue.Value;
						break;

				}
			}
		}

		/// <summary>
		/// val is always passed to WriteAttribute, even when it is null.
		/// </summary>
		public static void WriteFilterElement(XmlPartManagerBase partManager, string valValue)
		{
			partManager.XmlWriteManager.WriteStartElement(filter);


			string strValue;

			strValue = valValue;
			partManager.XmlWriteManager.WriteAttribute(val_Attribute, strValue);

		}
		#endregion // filter Element


		#region filters Element

		/// <summary>
		/// calendarType defaults to none, and that is also the value WriteFiltersElement treats as
		/// absent.
		/// </summary>
		public static void ReadFiltersElement(
		    XmlPartManagerBase partManager, 
            out bool blankValue, 
            out ST_CalendarType calendarTypeValue)
		{
			blankValue = false;
			calendarTypeValue = ST_CalendarType.none;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case blank_Attribute:
						blankValue = ST_OnOff.ParseBool(attrValue.Value);
						break;
				
					case calendarType_Attribute:
						// The current default is passed as the second argument to
						// ParseAttributeEnumValue, as the t and type attributes also do.
						calendarTypeValue = ParseAttributeEnumValue<ST_CalendarType>(attrValue.Value, calendarTypeValue);
						break;

				}

			}
		}

		/// <summary>
		/// Each attribute is written only when it differs from the default set in
		/// ReadFiltersElement. blank is written only when true, and calendarType only when it is
		/// not none.
		/// </summary>
		public static void WriteFiltersElement(
		    XmlPartManagerBase partManager, 
            bool blankValue = false, 
            ST_CalendarType calendarTypeValue = ST_CalendarType.none)
		{
			partManager.XmlWriteManager.WriteStartElement(filters);


			string strValue;

			if (blankValue)
			{
				strValue = ST_OnOff.ToString(blankValue);
				partManager.XmlWriteManager.WriteAttribute(blank_Attribute, strValue);
			}

			if (calendarTypeValue != ST_CalendarType.none)
			{
				strValue = GetEnumAttributeString(calendarTypeValue);
				partManager.XmlWriteManager.WriteAttribute(calendarType_Attribute, strValue);
			}
		}
		#endregion // filters Element


		#region firstFooter Element

		/// <summary>
		/// firstFooter is a plain string element, so the shared string reader is used with this
		/// element name.
		/// </summary>
		public static void ReadFirstFooterElement(XmlPartManagerBase partManager, out string value)
		{

			ReadXmlStringElement(partManager, firstFooter, out value);
		}

		/// <summary>
		/// The value is passed by name to the shared string writer, with the firstFooter element
		/// name.
		/// </summary>
		public static void WriteFirstFooterElement(XmlPartManagerBase partManager, string value)
		{

			WriteXmlStringElement(partManager, firstFooter, value: value);
		}
		#endregion // firstFooter Element


		#region firstHeader Element

		/// <summary>
		/// Same pattern as firstFooter, with the firstHeader element name.
		/// </summary>
		public static void ReadFirstHeaderElement(XmlPartManagerBase partManager, out string value)
		{

			ReadXmlStringElement(partManager, firstHeader, out value);
		}

		public static void WriteFirstHeaderElement(XmlPartManagerBase partManager, string value)
		{

			WriteXmlStringElement(partManager, firstHeader, value: value);
		}
		#endregion // firstHeader Element


		#region font Element

		/// <summary>
		/// Like ReadFillElement, this exists only in DEBUG builds. Its empty switch matches no
		/// attribute, so it has no effect on the parsed result.
		/// </summary>
		[Conditional(@"DEBUG")]
		public static void ReadFontElement(XmlPartManagerBase partManager)
		{
			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

				}
			}
		}


		/// <summary>
		/// font has no attributes here. Only the start tag is written.
		/// </summary>
		public static void WriteFontElement(XmlPartManagerBase partManager)
		{
			partManager.XmlWriteManager.WriteStartElement(font);

		}
		#endregion // font Element


		#region fonts Element

		/// <summary>
		/// Same count handling as ReadFillsElement. The value is null when absent and parsed with
		/// the invariant culture when present.
		/// </summary>
		public static void ReadFontsElement(XmlPartManagerBase partManager, out uint? countValue)
		{
			countValue = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{
				
					case count_Attribute:
						countValue = UInt32.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;

				}
			}
		}

		/// <summary>
		/// count is written only when it has a value, with the invariant culture.
		/// </summary>
		public static void WriteFontsElement(XmlPartManagerBase partManager, uint? countValue = default(uint?))
		{
			partManager.XmlWriteManager.WriteStartElement(fonts);


			string strValue;

			if (countValue.HasValue)
			{
				strValue = countValue.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(count_Attribute, strValue);
			}
		}
		#endregion // fonts Element


		#region formula Element

		/// <summary>
		/// formula, formula1 and formula2 share the CT_Formula content type. Each one only passes
		/// its own element name to ReadCT_FormulaElement.
		/// </summary>
		public static void ReadFormulaElement(XmlPartManagerBase partManager, out string value)
		{

			ReadCT_FormulaElement(partManager, formula, out value);
		}

		/// <summary>
		/// Passes the formula element name to the shared CT_Formula writer.
		/// </summary>
		public static void WriteFormulaElement(XmlPartManagerBase partManager, string value)
		{

			WriteCT_FormulaElement(partManager, formula, value);
		}
		#endregion // formula Element


		#region formula1 Element

		/// <summary>
		/// formula1 uses the same shared CT_Formula reader, with a different element name.
		/// </summary>
		public static void ReadFormula1Element(XmlPartManagerBase partManager, out string value)
		{

			ReadCT_FormulaElement(partManager, formula1, out value);
		}

		/// <summary>
		/// Passes the formula1 element name to the shared CT_Formula writer.
		/// </summary>
		public static void WriteFormula1Element(XmlPartManagerBase partManager, string value)
		{

			WriteCT_FormulaElement(partManager, formula1, value);
		}
		#endregion // formula1 Element


		#region formula2 Element

		/// <summary>
		/// formula2 uses the shared CT_Formula reader with its own element name.
		/// </summary>
		public static void ReadFormula2Element(XmlPartManagerBase partManager, out string value)
		{

			ReadCT_FormulaElement(partManager, formula2, out value);
		}

		/// <summary>
		/// Passes the formula2 element name to the shared CT_Formula writer.
		/// </summary>
		public static void WriteFormula2Element(XmlPartManagerBase partManager, string value)
		{

			WriteCT_FormulaElement(partManager, formula2, value);
		}
		#endregion // formula2 Element


		#region gradientFill Element

		/// <summary>
		/// Reads a gradient fill. The type defaults to linear, and the angle and the four edge
		/// values default to 0 when absent. Only a reader is defined for this element in this file.
		/// </summary>
		public static void ReadGradientFillElement(
		    XmlPartManagerBase partManager, 
            out ST_GradientType typeValue, 
            out double degreeValue, 
            out double leftValue, 
            out double rightValue, 
            out double topValue, 
            out double bottomValue)
		{
			typeValue = ST_GradientType.linear;
			degreeValue = 0;
			leftValue = 0;
			rightValue = 0;
			topValue = 0;
			bottomValue = 0;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attrValue.AttributeName;
				string qualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedName)
				{

					case type_Attribute:
						typeValue = ParseAttributeEnumValue<ST_GradientType>(attrValue.Value, typeValue);
						break;
				
					case degree_Attribute:
						// Double.Parse with the invariant culture expects a period as the decimal
						// separator. For example, "0.5" gives 0.5 on any machine, while "0,5"
						// throws a FormatException.
						degreeValue = Double.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case left_Attribute:
						leftValue = Double.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case right_Attribute:
						rightValue = Double.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case top_Attribute:
						topValue = Double.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;
				
					case bottom_Attribute:
						bottomValue = Double.Parse(attrValue.Value, CultureInfo.InvariantCulture);
						break;

				}
			}
		}
		#endregion // gradientFill Element

		#endregion // Schema Reading/Writing Methods
	}
}
