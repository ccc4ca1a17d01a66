using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.File;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using System.Globalization;
using Infragistics.Documents.Excel;
using System.Diagnostics;




namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
	#pragma warning disable 1591, 0419, 1574, 1587

	internal sealed partial class SpreadsheetMLMain : XmlNamespaceDefinitionBase
	{
		#region Methods

		public static void ReadPrintOptionsElement( XmlPartManagerBase partManager,
			out System.Boolean horizontalCenteredValue, out System.Boolean verticalCenteredValue, out System.Boolean headingsValue, out System.Boolean gridLinesValue, out System.Boolean gridLinesSetValue )
		{
			horizontalCenteredValue = false;
			verticalCenteredValue = false;
			headingsValue = false;
			gridLinesValue = false;
			gridLinesSetValue = true;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case horizontalCentered_Attribute:
						horizontalCenteredValue = ST_OnOff.ParseBool( av.Value );
						break;

					case verticalCentered_Attribute:
						verticalCenteredValue = ST_OnOff.ParseBool( av.Value );
						break;

					case headings_Attribute:
						headingsValue = ST_OnOff.ParseBool( av.Value );
						break;

					case gridLines_Attribute:
						gridLinesValue = ST_OnOff.ParseBool( av.Value );
						break;

					case gridLinesSet_Attribute:
						gridLinesSetValue = ST_OnOff.ParseBool( av.Value );
						break;

					default:
						break;
				}
			}
		}
		

		public static void WritePrintOptionsElement( XmlPartManagerBase partManager,
			System.Boolean horizontalCenteredValue = false, System.Boolean verticalCenteredValue = false, System.Boolean headingsValue = false, System.Boolean gridLinesValue = false, System.Boolean gridLinesSetValue = true )
		{
			partManager.XmlWriteManager.WriteStartElement( printOptions );
			string strValue;
			if ( horizontalCenteredValue  )
			{
				strValue = ST_OnOff.ToString(horizontalCenteredValue);
				partManager.XmlWriteManager.WriteAttribute( horizontalCentered_Attribute, strValue );
			}

			if ( verticalCenteredValue  )
			{
				strValue = ST_OnOff.ToString(verticalCenteredValue);
				partManager.XmlWriteManager.WriteAttribute( verticalCentered_Attribute, strValue );
			}

			if ( headingsValue  )
			{
				strValue = ST_OnOff.ToString(headingsValue);
				partManager.XmlWriteManager.WriteAttribute( headings_Attribute, strValue );
			}

			if ( gridLinesValue  )
			{
				strValue = ST_OnOff.ToString(gridLinesValue);
				partManager.XmlWriteManager.WriteAttribute( gridLines_Attribute, strValue );
			}

			if ( !gridLinesSetValue )
			{
				strValue = ST_OnOff.ToString(gridLinesSetValue);
				partManager.XmlWriteManager.WriteAttribute( gridLinesSet_Attribute, strValue );
			}

		}
				
		
		public static void ReadProtectedRangeElement( XmlPartManagerBase partManager,
			out System.String securityDescriptor, out System.String sqref, out System.String name, out Nullable<ST_UnsignedShortHex> passwordValue )
		{
			securityDescriptor = null;
			sqref = null;
			name = null;
			passwordValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case password_Attribute:
						passwordValue = ST_UnsignedShortHex.Parse(av.Value);
						break;

					case sqref_Attribute:
						sqref = av.Value;
						break;

					case name_Attribute:
						name = av.Value;
						break;

					case securityDescriptor_Attribute:
						securityDescriptor = av.Value;
						break;

					default:
						break;
				}
			}
		}
                


		public static void ReadProtectedRangeElement( XmlPartManagerBase partManager,
			out System.String securityDescriptor, out System.String sqref, out System.String name, out System.String algorithmNameValue, out System.String hashValueValue, out System.String saltValueValue, out Nullable<UInt32> spinCountValue )
		{
			securityDescriptor = null;
			sqref = null;
			name = null;
			algorithmNameValue = null;
			hashValueValue = null;
			saltValueValue = null;
			spinCountValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case algorithmName_Attribute:
						algorithmNameValue = av.Value;
						break;

					case hashValue_Attribute:
						hashValueValue = av.Value;
						break;

					case saltValue_Attribute:
						saltValueValue = av.Value;
						break;

					case spinCount_Attribute:
						spinCountValue = UInt32.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case sqref_Attribute:
						sqref = av.Value;
						break;

					case name_Attribute:
						name = av.Value;
						break;

					case securityDescriptor_Attribute:
						securityDescriptor = av.Value;
						break;

					default:
						break;
				}
			}
		}
		

		public static void WriteProtectedRangeElement( XmlPartManagerBase partManager,
			System.String securityDescriptor, System.String sqref, System.String title, Nullable<ST_UnsignedShortHex> passwordValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement( protectedRange );
			string strValue;
			if ( passwordValue != null  )
			{
				strValue = passwordValue.Value.ToString();
				partManager.XmlWriteManager.WriteAttribute( password_Attribute, strValue );
			}

			strValue = sqref;
			partManager.XmlWriteManager.WriteAttribute( sqref_Attribute, strValue );

			strValue = title;
			partManager.XmlWriteManager.WriteAttribute( name_Attribute, strValue );

			if ( !System.String.IsNullOrEmpty(securityDescriptor) )
			{
				strValue = securityDescriptor;
				partManager.XmlWriteManager.WriteAttribute( securityDescriptor_Attribute, strValue );
			}

		}
				
		

		public static void WriteProtectedRangeElement( XmlPartManagerBase partManager,
			System.String securityDescriptor, System.String sqref, System.String title, System.String algorithmNameValue = null, System.String hashValueValue = null, System.String saltValueValue = null, Nullable<UInt32> spinCountValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement( protectedRange );
			string strValue;
			if ( !System.String.IsNullOrEmpty(securityDescriptor) )
			{
				strValue = securityDescriptor;
				partManager.XmlWriteManager.WriteAttribute( securityDescriptor_Attribute, strValue );
			}

			strValue = sqref;
			partManager.XmlWriteManager.WriteAttribute( sqref_Attribute, strValue );

			strValue = title;
			partManager.XmlWriteManager.WriteAttribute( name_Attribute, strValue );

			if ( !System.String.IsNullOrEmpty(algorithmNameValue) )
			{
				strValue = algorithmNameValue;
				partManager.XmlWriteManager.WriteAttribute( algorithmName_Attribute, strValue );
			}

			if ( !System.String.IsNullOrEmpty(hashValueValue) )
			{
				strValue = hashValueValue;
				partManager.XmlWriteManager.WriteAttribute( hashValue_Attribute, strValue );
			}

			if ( !System.String.IsNullOrEmpty(saltValueValue) )
			{
				strValue = saltValueValue;
				partManager.XmlWriteManager.WriteAttribute( saltValue_Attribute, strValue );
			}

			if ( spinCountValue != null  )
			{
				strValue = spinCountValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( spinCount_Attribute, strValue );
			}

		}		


		[Conditional( "DEBUG" )]
		public static void ReadProtectedRangesElement( XmlPartManagerBase partManager )
		{
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					#if DEBUG
					default:
						System.Diagnostics.Debug.Fail("Unhandled value '" + av.Value + "' for attribute '" + qninfo.LocalName + "' in element '" + partManager.XmlReadManager.CurrentElementName + "'!");
						break;
						#endif
				}
			}
		}
		

		public static void WriteProtectedRangesElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement( protectedRanges );

		}
		
		public static void ReadProtectionElement( XmlPartManagerBase partManager, 
			out Nullable<bool> lockedValue, out Nullable<bool> hiddenValue )
		{
			lockedValue = null;
			hiddenValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case locked_Attribute:
						lockedValue = ST_OnOff.ParseBool( av.Value );
						break;

					case hidden_Attribute:
						hiddenValue = ST_OnOff.ParseBool( av.Value );
						break;

					default:
						break;
				}
			}
		}
		

		public static void WriteProtectionElement( XmlPartManagerBase partManager, 
			Nullable<bool> lockedValue = null, Nullable<bool> hiddenValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement( protection );
			string strValue;
			if ( lockedValue != null  )
			{
				strValue = ST_OnOff.ToString( lockedValue.Value );
				partManager.XmlWriteManager.WriteAttribute( locked_Attribute, strValue );
			}

			if ( hiddenValue != null  )
			{
				strValue = ST_OnOff.ToString( hiddenValue.Value );
				partManager.XmlWriteManager.WriteAttribute( hidden_Attribute, strValue );
			}

		}				

		[Conditional( "DEBUG" )]
		public static void ReadRElement( XmlPartManagerBase partManager )
		{
		}
		

		public static void WriteRElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement( r );

		}
		
		
		public static void ReadRFontElement( XmlPartManagerBase partManager,
			out System.String valValue )
		{
			valValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				string attributeName = qninfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ( attributeName == val_Attribute )
				{
					valValue = av.Value;

				}	// end of val attribute
			}
		}
                

		public static void WriteRFontElement( XmlPartManagerBase partManager,  System.String valValue )
		{
			partManager.XmlWriteManager.WriteStartElement( rFont );
			string strValue = valValue;
			partManager.XmlWriteManager.WriteAttribute( val_Attribute, strValue );

		}		

		
		public static void ReadRgbColorElement( XmlPartManagerBase partManager, 
			out Nullable<ST_UnsignedIntHex> rgbValue )
		{
			rgbValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				string attributeName = qninfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ( attributeName == rgb_Attribute )
				{
					rgbValue = ST_UnsignedIntHex.Parse( av.Value );

				}	// end of rgb attribute
			}
		}
		

		public static void WriteRgbColorElement( XmlPartManagerBase partManager, 
			Nullable<ST_UnsignedIntHex> rgbValue  = null )
		{
			partManager.XmlWriteManager.WriteStartElement( rgbColor );
			if ( rgbValue != null  )
			{
				string strValue = rgbValue.Value.ToString();
				partManager.XmlWriteManager.WriteAttribute( rgb_Attribute, strValue );
			}

		}				
		
		public static void ReadRightElement( XmlPartManagerBase partManager, out ST_BorderStyle styleValue )
		{
			ReadCT_BorderPrElement( partManager, right, out styleValue );
		}
		
		public static void WriteRightElement( XmlPartManagerBase partManager, 
			ST_BorderStyle styleValue = ST_BorderStyle.none )
		{
			WriteCT_BorderPrElement( partManager, right,  styleValue );
		}
		
		public static void ReadRowBreaksElement( XmlPartManagerBase partManager, out uint countValue, out uint manualBreakCountValue )
		{
			ReadCT_PageBreakElement( partManager, rowBreaks, out countValue, out manualBreakCountValue );
		}
		
		public static void WriteRowBreaksElement( XmlPartManagerBase partManager, 
			uint countValue, uint manualBreakCountValue )
		{
			WriteCT_PageBreakElement( partManager, rowBreaks,  countValue, manualBreakCountValue );
		}

		public static void ReadRowElement( XmlPartManagerBase partManager, 
			out uint rValue )
		{
			rValue = 0; // 0 is default value
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				string attributeName = qninfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ( attributeName == "r" )
				{
					rValue = UInt32.Parse( av.Value, CultureInfo.InvariantCulture );
				}
				#if DEBUG
				else
				{
					System.Diagnostics.Debug.Fail("Unhandled value '" + av.Value + "' for attribute '" + qninfo.LocalName + "' in element '" +  partManager.XmlReadManager.CurrentElementName + "'!");
				}
				#endif
			}
		}
		

		public static void WriteRowElement( XmlPartManagerBase partManager, 
			uint rValue )
		{
			partManager.XmlWriteManager.WriteStartElement( row );
			string strValue = rValue.ToString( CultureInfo.InvariantCulture );
			partManager.XmlWriteManager.WriteAttribute( "r", strValue );


		}
		
		public static void ReadRowElement( XmlPartManagerBase partManager, 
			out Nullable<uint> rValue, out List<string> spansValue, out uint sValue, out bool customFormatValue, out Nullable<double> htValue, out bool hiddenValue, out bool customHeightValue, out byte outlineLevelValue, out bool collapsedValue, out bool thickTopValue, out bool thickBotValue, out bool phValue, bool ignoreSpansValue = false )
		{
			rValue = null;
			spansValue = null;
			sValue = 0; // 0 is default value
			customFormatValue = false;
			htValue = null;
			hiddenValue = false;
			customHeightValue = false;
			outlineLevelValue = 0; // 0 is default value
			collapsedValue = false;
			thickTopValue = false;
			thickBotValue = false;
			phValue = false;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case "r":
							rValue = UInt32.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case spans_Attribute:
						if ( ignoreSpansValue )
							break;
						spansValue = ParseList( av.Value, 
							delegate ( string s ) { 
								return s; } );
						break;

					case "s":
							sValue = UInt32.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case customFormat_Attribute:
						customFormatValue = ST_OnOff.ParseBool( av.Value );
						break;

					case ht_Attribute:
						htValue = Double.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case hidden_Attribute:
						hiddenValue = ST_OnOff.ParseBool( av.Value );
						break;

					case customHeight_Attribute:
						customHeightValue = ST_OnOff.ParseBool( av.Value );
						break;

					case outlineLevel_Attribute:
							outlineLevelValue = Byte.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case collapsed_Attribute:
						collapsedValue = ST_OnOff.ParseBool( av.Value );
						break;

					case thickTop_Attribute:
						thickTopValue = ST_OnOff.ParseBool( av.Value );
						break;

					case thickBot_Attribute:
						thickBotValue = ST_OnOff.ParseBool( av.Value );
						break;

					case ph_Attribute:
						phValue = ST_OnOff.ParseBool( av.Value );
						break;

					default:
						break;
				}
			}
		}
		

		public static void WriteRowElement( XmlPartManagerBase partManager, 
			Nullable<uint> rValue = null, List<string> spansValue = null, uint sValue = 0, bool customFormatValue = false, Nullable<double> htValue = null, bool hiddenValue = false, bool customHeightValue = false, byte outlineLevelValue = 0, bool collapsedValue = false, bool thickTopValue = false, bool thickBotValue = false, bool phValue = false )
		{
			partManager.XmlWriteManager.WriteStartElement( row );
			string strValue;
			if ( rValue != null  )
			{
				strValue = rValue.Value.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( "r", strValue );
			}

			if( spansValue != null )
			{
				strValue = string.Join(" ", spansValue );
				partManager.XmlWriteManager.WriteAttribute( spans_Attribute, strValue );
			}

			if( sValue != 0 )
			{
				strValue = sValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( "s", strValue );
			}

			if ( customFormatValue  )
			{
				strValue = ST_OnOff.ToString( customFormatValue );
				partManager.XmlWriteManager.WriteAttribute( customFormat_Attribute, strValue );
			}

			if ( htValue != null  )
			{
				strValue = htValue.Value.ToString( "R", CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( ht_Attribute, strValue );
			}

			if ( hiddenValue  )
			{
				strValue = ST_OnOff.ToString( hiddenValue );
				partManager.XmlWriteManager.WriteAttribute( hidden_Attribute, strValue );
			}

			if ( customHeightValue  )
			{
				strValue = ST_OnOff.ToString( customHeightValue );
				partManager.XmlWriteManager.WriteAttribute( customHeight_Attribute, strValue );
			}

			if ( outlineLevelValue != 0 )
			{
				strValue = outlineLevelValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( outlineLevel_Attribute, strValue );
			}

			if ( collapsedValue  )
			{
				strValue = ST_OnOff.ToString( collapsedValue );
				partManager.XmlWriteManager.WriteAttribute( collapsed_Attribute, strValue );
			}

			if ( thickTopValue  )
			{
				strValue = ST_OnOff.ToString( thickTopValue );
				partManager.XmlWriteManager.WriteAttribute( thickTop_Attribute, strValue );
			}

			if ( thickBotValue  )
			{
				strValue = ST_OnOff.ToString( thickBotValue );
				partManager.XmlWriteManager.WriteAttribute( thickBot_Attribute, strValue );
			}

			if ( phValue  )
			{
				strValue = ST_OnOff.ToString( phValue );
				partManager.XmlWriteManager.WriteAttribute( ph_Attribute, strValue );
			}

		}				
		
		[Conditional( "DEBUG" )]
		public static void ReadRPrElement( XmlPartManagerBase partManager )
		{
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					#if DEBUG
					default:
						System.Diagnostics.Debug.Fail("Unhandled value '" + av.Value + "' for attribute '" + qninfo.LocalName + "' in element '" + partManager.XmlReadManager.CurrentElementName + "'!");
						break;
						#endif
				}
			}
		}
		

		public static void WriteRPrElement( XmlPartManagerBase partManager )
		{
			partManager.XmlWriteManager.WriteStartElement( rPr );

		}
		
		public static void ReadSchemeElement( XmlPartManagerBase partManager,
			out ST_FontScheme valValue )
		{
			valValue = ST_FontScheme.none; // none is default value
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				string attributeName = qninfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ( attributeName == val_Attribute )
				{
					valValue = ParseAttributeEnumValue<ST_FontScheme>( av.Value, valValue );

				}	// end of val attribute
			}
		}
                

		public static void WriteSchemeElement( XmlPartManagerBase partManager, ST_FontScheme valValue )
		{
			partManager.XmlWriteManager.WriteStartElement( scheme );
			string strValue = GetEnumAttributeString( valValue );
			partManager.XmlWriteManager.WriteAttribute( val_Attribute, strValue );

		}		

		public static void ReadSelectionElement( XmlPartManagerBase partManager,
			out ST_Pane paneValue, out string activeCellValue, out uint activeCellIdValue, out List<string> sqrefValue )
		{
			paneValue = ST_Pane.topLeft; // topLeft is default value
			activeCellValue = null;
			activeCellIdValue = 0; // 0 is default value
			sqrefValue = null;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					case pane_Attribute:

						paneValue = ParseAttributeEnumValue<ST_Pane>( av.Value, paneValue );

						break;

					case activeCell_Attribute:
						activeCellValue = av.Value;
						break;

					case activeCellId_Attribute:
							activeCellIdValue = UInt32.Parse( av.Value, CultureInfo.InvariantCulture );
						break;

					case sqref_Attribute:
						sqrefValue = ParseList( av.Value, 
							delegate ( string r ) { 
								return r; } );
						break;

					default:
						break;
				}
			}
		}
		

		public static void WriteSelectionElement( XmlPartManagerBase partManager, 
			ST_Pane paneValue = ST_Pane.topLeft, string activeCellValue = null, uint activeCellIdValue = 0, List<string> sqrefValue = null )
		{
			partManager.XmlWriteManager.WriteStartElement( selection );
			string strValue;
			if ( paneValue != ST_Pane.topLeft )
			{
				strValue = GetEnumAttributeString( paneValue );
				partManager.XmlWriteManager.WriteAttribute( pane_Attribute, strValue );
			}

			strValue = activeCellValue;
			partManager.XmlWriteManager.WriteAttribute( activeCell_Attribute, strValue );

			if ( activeCellIdValue != 0 )
			{
				strValue = activeCellIdValue.ToString( CultureInfo.InvariantCulture );
				partManager.XmlWriteManager.WriteAttribute( activeCellId_Attribute, strValue );
			}

			if( sqrefValue != null )
			{
				strValue = string.Join(" ", sqrefValue );
				partManager.XmlWriteManager.WriteAttribute( sqref_Attribute, strValue );
			}

		}
		
		public static void ReadShadowElement( XmlPartManagerBase partManager, out bool valValue )
		{
			ReadCT_BooleanPropertyElement( partManager, shadow, out valValue );
		}
		
		public static void WriteShadowElement( XmlPartManagerBase partManager, 
			bool valValue = true )
		{
			WriteCT_BooleanPropertyElement( partManager, shadow,  valValue );
		}

		public static void ReadSheetCalcPrElement( XmlPartManagerBase partManager, 
			out bool fullCalcOnLoadValue )
		{
			fullCalcOnLoadValue = false;
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				string attributeName = qninfo.GetStrictQualifiedName(partManager.DocumentManager);
				if ( attributeName == fullCalcOnLoad_Attribute )
				{
					fullCalcOnLoadValue = ST_OnOff.ParseBool( av.Value );
				}
				#if DEBUG
				else
				{
					System.Diagnostics.Debug.Fail("Unhandled value '" + av.Value + "' for attribute '" + qninfo.LocalName + "' in element '" +  partManager.XmlReadManager.CurrentElementName + "'!");
				}
				#endif
			}
		}
		

		public static void WriteSheetCalcPrElement( XmlPartManagerBase partManager, 
			bool fullCalcOnLoadValue = false )
		{
			partManager.XmlWriteManager.WriteStartElement( sheetCalcPr );
			if ( fullCalcOnLoadValue )
			{
				string strValue = ST_OnOff.ToString( fullCalcOnLoadValue );
				partManager.XmlWriteManager.WriteAttribute( fullCalcOnLoad_Attribute, strValue );
			}

		}				

		[Conditional( "DEBUG" )]
		public static void ReadSheetDataElement( XmlPartManagerBase partManager )
		{
			foreach ( AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes )
			{
				QualifiedNameInfo qninfo = av.AttributeName;
				switch ( qninfo.GetStrictQualifiedName(partManager.DocumentManager) )
				{
					#if DEBUG
					default:
						System.Diagnostics.Debug.Fail("Unhandled value '" + av.Value + "' for attribute '" + qninfo.LocalName + "' in element '" + partManager.XmlReadManager.CurrentElementName + "'!");
						break;
						#endif
				}
			}
		}
		
		#endregion	// Methods
	}

	#pragma warning restore
}
