/*
 * Maps the x14 spreadsheet extension vocabulary to reader and writer helpers that move attribute
 * values between the XML stream of a part and plain .NET values. Most Read methods walk the
 * attributes of the element the part manager's read manager is currently on, resolve each name
 * with GetStrictQualifiedName and fill out parameters, leaving defaults for anything absent or
 * unmatched. Write methods open an element in this namespace with the x14 prefix and emit
 * attributes, mostly skipping those equal to the default the matching reader assumes. Writers that
 * call WriteStartElement directly write no end element, so the caller adds any children and closes
 * it. The class itself is a stateless singleton whose overrides report its namespace URI and
 * prefix.
 */
#region Using directives

using System;
using System.Globalization;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions
{
    /// <summary>
    /// Sealed with a private constructor, so Instance is the only object; it holds no instance
    /// fields, and every reader and writer is static and works only through the partManager passed
    /// in.
    /// </summary>
    internal sealed class SpreadsheetML2009Main : XmlNamespaceDefinitionBase
    {
        #region Constants

        /// <summary>
        /// Every element-name constant below is this string plus a slash and the local name; for
        /// example, the cfRule constant ends in /cfRule. That full form is given to
        /// WriteStartElement and is what ReadConditionalFormattingElement compares strict qualified
        /// names against.
        /// </summary>
        internal const string Namespace = "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main";
        /// <summary>
        /// Passed with every direct WriteStartElement call in this class and returned by
        /// NamespacePrefix, so changing it changes the prefix on each x14 element these writers
        /// open.
        /// </summary>
        internal const string _NamespacePrefix = "x14";

        #region Namespaces

        #region dataValidation

        /// <summary>
        /// Opaque braced identifier string; keep its exact characters, including the mixed letter
        /// case, because ordinal string comparisons are case-sensitive.
        /// </summary>
        public const string DataValidationsUri = "{CCE6A557-97BC-4b89-ADB6-D9C93CAAB3DF}";

        #endregion // dataValidation

        #region sliceerCaches
        public const string SlicerCacheUri = "{BBE1A952-AA13-448e-AADC-164F8A28A991}";
        #endregion // sliceerCaches

        #region slicerList
        public const string SlicerListUri = "{A8765BA9-456A-4dab-B4F3-ACF838C121DE}";
        #endregion // slicerList

        #region pivotCache
        public const string PivotCacheUri = "{876F7934-8845-4945-9796-88D515C7AA90}";
        #endregion // pivotCache

        #region conditionalFormatting

        public const string ConditionalFormattingUri = "{78C0D931-6437-407d-A8EE-F0AAD7539E65}";
        /// <summary>
        /// Element names are kept fully qualified rather than prefixed; the prefix is supplied
        /// separately as _NamespacePrefix when an element is started.
        /// </summary>
        public const string axisColor = Namespace + "/axisColor";
        public const string borderColor = Namespace + "/borderColor";
        public const string conditionalFormatting = Namespace + "/conditionalFormatting";
        public const string conditionalFormattings = Namespace + "/conditionalFormattings";
        public const string cfIcon = Namespace + "/cfIcon";
        public const string cfRule = Namespace + "/cfRule";
        public const string cfvo = Namespace + "/cfvo";
        public const string color = Namespace + "/color";
        public const string colorScale = Namespace + "/colorScale";
        public const string dataBar = Namespace + "/dataBar";
        public const string dataValidation = Namespace + "/dataValidation";
        public const string dataValidations = Namespace + "/dataValidations";
        public const string dxf = Namespace + "/dxf";
        public const string fillColor = Namespace + "/fillColor";
        public const string formula1 = Namespace + "/formula1";
        public const string formula2 = Namespace + "/formula2";
        public const string iconFilter = Namespace + "/iconFilter";
        public const string iconSet = Namespace + "/iconSet";
        /// <summary>
        /// Serves as the element name for ReadIdElement and WriteIdElement and as the comparison
        /// key in ReadConditionalFormattingElement.
        /// </summary>
        public const string id = Namespace + "/id";
        public const string negativeBorderColor = Namespace + "/negativeBorderColor";
        public const string negativeFillColor = Namespace + "/negativeFillColor";
        public const string oleItem = Namespace + "/oleItem";
        public const string pivotCaches = Namespace + "/pivotCaches";
        public const string slicer = Namespace + "/slicer";
        public const string slicerCache = Namespace + "/slicerCache";
        public const string slicerCaches = Namespace + "/slicerCaches";
        public const string slicerList = Namespace + "/slicerList";
        public const string sortCondition = Namespace + "/sortCondition";

        #endregion // conditionalFormatting

        #region sparklineGroups

        public const string SparklineGroupsUri = "{05C60535-1F16-4fd2-B633-F4F36F0B64E0}";
        /// <summary>
        /// Sparkline element names are internal rather than public, but they are built the same way
        /// as the names above.
        /// </summary>
        internal const string sparkline = Namespace + "/sparkline";
        internal const string sparklineGroup = Namespace + "/sparklineGroup";
        internal const string sparklineGroups = Namespace + "/sparklineGroups";
        internal const string sparklines = Namespace + "/sparklines";
        internal const string colorAxis = Namespace + "/colorAxis";
        internal const string colorFirst = Namespace + "/colorFirst";
        internal const string colorHigh = Namespace + "/colorHigh";
        internal const string colorLast = Namespace + "/colorLast";
        internal const string colorLow = Namespace + "/colorLow";
        internal const string colorMarkers = Namespace + "/colorMarkers";
        internal const string colorNegative = Namespace + "/colorNegative";
        internal const string colorSeries = Namespace + "/colorSeries";
        #endregion // sparklineGroups
        #endregion // Namespaces

        #region Attributes

        #region dataValidation
        /// <summary>
        /// Attribute names are bare local names; they serve as case labels against
        /// GetStrictQualifiedName results and are passed as-is to WriteAttribute.
        /// </summary>
        private const string advise_Attribute = "advise";
        private const string allowBlank_Attribute = "allowBlank";
        private const string disablePrompts_Attribute = "disablePrompts";
        private const string error_Attribute = "error";
        private const string errorStyle_Attribute = "errorStyle";
        private const string errorTitle_Attribute = "errorTitle";
        /// <summary>
        /// Despite sitting in the dataValidation group, icon, iconSet, iconId, name, advise and
        /// preferPic serve the oleItem and cfIcon methods. Likewise, maxLength and minLength serve
        /// the data bar methods.
        /// </summary>
        private const string icon_Attribute = "icon";
        private const string iconSet_Attribute = "iconSet";
        private const string iconId_Attribute = "iconId";
        private const string imeMode_Attribute = "imeMode";
        private const string maxLength_Attribute = "maxLength";
        private const string minLength_Attribute = "minLength";
        private const string name_Attribute = "name";
        private const string operator_Attribute = "operator";
        private const string preferPic_Attribute = "preferPic";
        private const string prompt_Attribute = "prompt";
        private const string promptTitle_Attribute = "promptTitle";
        private const string showDropDown_Attribute = "showDropDown";
        private const string showErrorMessage_Attribute = "showErrorMessage";
        private const string showInputMessage_Attribute = "showInputMessage";
        private const string type_Attribute = "type";
        private const string xWindow_Attribute = "xWindow";
        private const string yWindow_Attribute = "yWindow";
        #endregion // dataValidation

        #region cf
        /// <summary>
        /// count is also read and written for dataValidations, not only for conditional formatting.
        /// </summary>
        private const string count_Attribute = "count";
        private const string direction_Attribute = "direction";
        private const string gradient_Attribute = "gradient";
        private const string negativeBarBorderColorSameAsPositive_Attribute = "negativeBarBorderColorSameAsPositive";
        private const string negativeBarColorSameAsPositive_Attribute = "negativeBarColorSameAsPositive";
        private const string axisPosition_Attribute = "axisPosition";
        private const string border_Attribute = "border";
        #endregion

        #endregion // Attributes

        #region Singleton

        /// <summary>
        /// Created once during type initialization; with no instance state, the one object can be
        /// shared by every caller.
        /// </summary>
        public static readonly SpreadsheetML2009Main Instance = new SpreadsheetML2009Main();

        #endregion // Singleton

        #endregion // Constants

        #region Constructor

        /// <summary>
        /// Private so no second instance can be created; code reaches the overrides through
        /// Instance.
        /// </summary>
        private SpreadsheetML2009Main() { }

        #endregion // Constructor
        #region Base class overrides

        #region GetNamespaceUri

        public override String GetNamespaceUri( ST_ConformanceClass conformance )
        {
            // The switch has no cases, so control always falls through and the same Namespace
            // string is returned for every conformance class.
            switch ( conformance )
            {

            }
            return Namespace;
        }

        #endregion // GetNamespaceUri

        #region NamespacePrefix

        /// <summary>
        /// Exposes _NamespacePrefix through the base type, so code holding Instance as an
        /// XmlNamespaceDefinitionBase gets x14.
        /// </summary>
        public override string NamespacePrefix { get { return _NamespacePrefix; } }

        #endregion // NamespacePrefix

        #endregion // Base class overrides
        #region Reading Methods

        #region dataValidation

        /// <summary>
        /// Parse the given xml element declared complex type dataValidation.
        /// </summary>
        public static void ReadDataValidationElement(XmlPartManagerBase partManager
            , out ST_DataValidationType typeValue
            , out ST_DataValidationErrorStyle errorStyleValue
            , out ST_DataValidationImeMode imeModeValue
            , out ST_DataValidationOperator operatorValue
            , out bool allowBlankValue
            , out bool showDropDownValue
            , out bool showInputMessageValue
            , out bool showErrorMessageValue
            , out string errorTitleValue
            , out string errorValue
            , out string promptTitleValue
            , out string promptValue
            )
        {
            // Every out value is set before the loop, as C# definite assignment requires, and so
            // that attributes missing from the element read as these defaults. The defaults equal
            // the parameter defaults of WriteDataValidationElement, which leaves those values
            // unwritten, so an element written with defaults reads back with the same values.
            typeValue = ST_DataValidationType.none;
            errorStyleValue = ST_DataValidationErrorStyle.stop;
            imeModeValue = ST_DataValidationImeMode.noControl;
            operatorValue = ST_DataValidationOperator.between;
            allowBlankValue = false;
            showDropDownValue = false;
            showInputMessageValue = false;
            showErrorMessageValue = false;
            errorTitleValue = null;
            errorValue = null;
            promptTitleValue = null;
            promptValue = null;

            // Each attribute of the current element is visited once in document order. If a name
            // repeats, the later value wins, and names with no case fall to default and are
            // ignored.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                // Matching is an ordinal, case-sensitive C# string switch, so an attribute spelled
                // AllowBlank instead of allowBlank would be skipped.
                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    case type_Attribute:
                        {
                            // The value typeValue holds at this point is passed as the second
                            // argument; it is still none unless an earlier type attribute changed
                            // it.
                            typeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationType>( currentCategoryAttribute.Value, typeValue );
                            break;
                        }
                    case errorStyle_Attribute:
                        {
                            errorStyleValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationErrorStyle>( currentCategoryAttribute.Value, errorStyleValue );
                            break;
                        }
                    case imeMode_Attribute:
                        {
                            imeModeValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationImeMode>( currentCategoryAttribute.Value, imeModeValue );
                            break;
                        }
                    case operator_Attribute:
                        {
                            operatorValue = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataValidationOperator>( currentCategoryAttribute.Value, operatorValue );
                            break;
                        }
                    case allowBlank_Attribute:
                        {
                            // The attribute text is turned into a bool by ST_OnOff.ParseBool; the
                            // spellings it accepts are defined there.
                            allowBlankValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    case showDropDown_Attribute:
                        {
                            showDropDownValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    case showInputMessage_Attribute:
                        {
                            showInputMessageValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    case showErrorMessage_Attribute:
                        {
                            showErrorMessageValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    // Text attributes are copied as given, with no trimming. An empty attribute
                    // yields an empty string, while an absent one leaves null.
                    case errorTitle_Attribute:
                        {
                            errorTitleValue = currentCategoryAttribute.Value;
                            break;
                        }
                    case error_Attribute:
                        {
                            errorValue = currentCategoryAttribute.Value;
                            break;
                        }
                    case promptTitle_Attribute:
                        {
                            promptTitleValue = currentCategoryAttribute.Value;
                            break;
                        }
                    case prompt_Attribute:
                        {
                            promptValue = currentCategoryAttribute.Value;
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region dataValidation

        #region dataValidations

        /// <summary>
        /// Parse the given xml element declared complex type dataValidations.
        /// </summary>
        public static void ReadDataValidationsElement( XmlPartManagerBase partManager
            , out bool disablePromptsValue
            , out uint? xWindowValue
            , out uint? yWindowValue
            , out uint? countValue
            )
        {
            // The window positions and count are nullable, so an absent attribute (null) stays
            // distinguishable from an explicit 0.
            disablePromptsValue = false;
            xWindowValue = null;
            yWindowValue = null;
            countValue = null;

            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;
                // The value is fetched once per attribute before the switch; each case then parses
                // this local.
                string value = currentCategoryAttribute.Value;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    case disablePrompts_Attribute:
                        {
                            disablePromptsValue = ST_OnOff.ParseBool( value );
                            break;
                        }
                    case xWindow_Attribute:
                        {
                            // uint.Parse with the invariant culture expects plain digits. A
                            // negative value such as -1, or one above 4294967295, throws
                            // OverflowException, and non-numeric text throws FormatException;
                            // either ends the read.
                            xWindowValue = uint.Parse( value, CultureInfo.InvariantCulture );
                            break;
                        }
                    case yWindow_Attribute:
                        {
                            yWindowValue = uint.Parse( value, CultureInfo.InvariantCulture );
                            break;
                        }
                    case count_Attribute:
                        {
                            // count is taken as written; nothing here checks it against the number
                            // of child elements.
                            countValue = uint.Parse( value, CultureInfo.InvariantCulture );
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region dataValidations
                #region formula1
                /// <summary>
        /// Parse the given xml element declared type ST_Formula.
        /// </summary>
        [System.Diagnostics.Conditional( "DEBUG" )]
        public static void ReadFormula1Element( XmlPartManagerBase partManager )
        {
            // Only a default case exists, so each attribute name is resolved and then discarded,
            // and the method yields nothing. Because of the Conditional DEBUG attribute, calls to
            // it remain only in builds that define DEBUG.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    default:
                        {
                            break;
                        }
                }
            }
        }
        #endregion // #region formula1
        #region formula2
        /// <summary>
        /// Parse the given xml element declared type ST_Formula.
        /// </summary>
        [System.Diagnostics.Conditional( "DEBUG" )]
        public static void ReadFormula2Element( XmlPartManagerBase partManager )
        {
            // Same shape as ReadFormula1Element: every attribute name is resolved and dropped, and
            // calls remain only where DEBUG is defined.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    default:
                        {
                            break;
                        }
                }
            }
        }
        #endregion // #region formula2
        #region id
        /// <summary>
        /// Parse the given xml element declared type ST_Guid
        /// </summary>
        public static void ReadIdElement( XmlPartManagerBase partManager, out string idVal )
        {
            // Fills idVal through the shared ReadXmlStringElement helper, using the id element
            // name and PreserveSpaceMode.None. It is the reading side of WriteIdElement.
            XmlNamespaceDefinitionBase.ReadXmlStringElement( partManager, id, out idVal, PreserveSpaceMode.None );
        }
		#endregion // id

		#region conditionalFormatting

        #region conditionalFormattings
		/// <summary>
		/// Parse the given xml element declared complex type conditionalFormattings.
		/// </summary>
		public static void ReadConditionalFormattingElement( XmlPartManagerBase partManager, out string id )
		{
			// Starts at null, so an element with no matching attribute reports no id.
			id = null;

			foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
			{
				var attributeName = currentCategoryAttribute.AttributeName;

				// The class-qualified SpreadsheetML2009Main.id is needed at the comparison because
				// the out parameter named id hides the constant inside this method. The comparison
				// uses the full namespace-qualified form rather than a bare local name as the
				// switch-based readers do.
				string cf_id = attributeName.GetStrictQualifiedName( partManager.DocumentManager );
				if ( cf_id == SpreadsheetML2009Main.id )
				{
					// There is no loop exit after a match, so if several attributes match, the
					// last one seen is kept.
					id = currentCategoryAttribute.Value;
				}
			}
		}
        #endregion // #region conditionalFormattings

		#region cfvo
		/// <summary>
		/// Parse the given xml element declared complex type cfvo.
		/// </summary>
		public static void ReadCfvoElement( XmlPartManagerBase partManager, out ST_CfvoType typeValue, out string valValue, out bool gteValue )
		{
			// Shares the cfvo attribute parsing with the main spreadsheet namespace, passing this
			// namespace's cfvo element name to the helper.
			SpreadsheetMLMain.ReadCfvoElementHelper( partManager, cfvo, out typeValue, out valValue, out gteValue );
		}
		#endregion // cfvo

		#region databar
		/// <summary>
		/// Parse the given xml element declared complex type ST_DataBar.
		/// </summary>
		public static void ReadDatabarElement( XmlPartManagerBase partManager
			, out uint? maxLength
			, out uint? minLength
			, out bool? showValue
			, out bool? hasBorder
			, out bool? hasGradient
			, out ST_DataBarDirection? direction
			, out bool? negativeBarColorSameAsPositive
			, out bool? negativeBarBorderColorSameAsPositive
			, out ST_DataBarAxisPosition? axisPosition
			)
		{
            // All outputs start null rather than at a schema default, so callers can tell an
            // absent attribute from a present one; for example, an element carrying only a
            // gradient attribute yields a value for hasGradient and null for the eight other
            // outputs. The out order here puts maxLength before minLength, the reverse of
            // WriteDatabarElement's parameters.
            maxLength = null;
            minLength = null;
            showValue = null;
            hasBorder = null;
            hasGradient = null;
            direction = null;
            negativeBarColorSameAsPositive = null;
            negativeBarBorderColorSameAsPositive = null;
            axisPosition = null;

			// As in the other readers, unmatched attribute names are ignored and a repeated name
			// keeps its last value.
			foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
			{
				var attributeName = currentCategoryAttribute.AttributeName;

				switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
				{
					case minLength_Attribute:
						{
							minLength = uint.Parse( currentCategoryAttribute.Value, CultureInfo.InvariantCulture );
							break;
						}
					case maxLength_Attribute:
						{
							maxLength = uint.Parse( currentCategoryAttribute.Value, CultureInfo.InvariantCulture );
							break;
						}
					// showValue is matched by a literal rather than an attribute constant;
					// WriteDatabarElement uses the same literal, so a rename must change both.
					case "showValue":
						{
							showValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
							break;
						}
					case border_Attribute:
						{
							hasBorder = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
							break;
						}
					case gradient_Attribute:
						{
							hasGradient = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
							break;
						}
					case direction_Attribute:
						{
                            // Once a direction attribute is present the result is non-null, with
                            // context passed as the second argument; only an absent attribute
                            // leaves direction null.
                            direction = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataBarDirection>( currentCategoryAttribute.Value, ST_DataBarDirection.context );
							break;
						}
					case negativeBarColorSameAsPositive_Attribute:
						{
							negativeBarColorSameAsPositive = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
							break;
						}
					case negativeBarBorderColorSameAsPositive_Attribute:
						{
							negativeBarBorderColorSameAsPositive = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
							break;
						}
					case axisPosition_Attribute:
						{
							// Same pattern as direction: presence makes the value non-null, and
							// automatic is passed as the second argument.
							axisPosition = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DataBarAxisPosition>( currentCategoryAttribute.Value, ST_DataBarAxisPosition.automatic );
							break;
						}
					default:
						{
							break;
                        }
                }
            }
        }
        #endregion // #region databar
        #endregion // conditionalFormatting
        #region cfIcon
        /// <summary>
        /// Parse the given xml element declared complex type cfIcon.
        /// </summary>
        public static void ReadCfIconElement( XmlPartManagerBase partManager, out ST_IconSetType iconSet, out uint iconId )
        {
            // If an attribute is absent, iconSet stays _3TrafficLights1 and iconId stays 0.
            iconSet = ST_IconSetType._3TrafficLights1;
            iconId = 0;

            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    case iconSet_Attribute:
                        {
                            iconSet = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_IconSetType>( currentCategoryAttribute.Value, ST_IconSetType._3Arrows );
                            break;
                        }
                    case iconId_Attribute:
                        {
                            // An explicit iconId of 0 reads the same as a missing attribute, since
                            // both leave 0. Text that uint.Parse rejects, such as a negative
                            // number, throws and stops the read.
                            iconId = uint.Parse( currentCategoryAttribute.Value );
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }
        #endregion // #region cfIcon
        #region oleItem

        /// <summary>
        /// Parse the given xml element declared complex type oleItem.
        /// </summary>
        public static void ReadOleItemElement( XmlPartManagerBase partManager
            , out string nameValue
            , out bool iconValue
            , out bool adviseValue
            , out bool preferPicValue
            )
        {
            // The flags default to false, the values WriteOleItemElement leaves unwritten, so an
            // element with no flag attributes reads back as all false; nameValue stays null when
            // there is no name attribute.
            nameValue = null;
            iconValue = false;
            adviseValue = false;
            preferPicValue = false;

            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    case name_Attribute:
                        {
                            nameValue = currentCategoryAttribute.Value;
                            break;
                        }
                    case icon_Attribute:
                        {
                            iconValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    case advise_Attribute:
                        {
                            adviseValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    case preferPic_Attribute:
                        {
                            preferPicValue = ST_OnOff.ParseBool( currentCategoryAttribute.Value );
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region oleItem

        #region pivotCaches
        /// <summary>
        /// Parse the given xml element declared complex type pivotCaches.
        /// </summary>
        [System.Diagnostics.Conditional( "DEBUG" )]
        public static void ReadPivotCachesElement( XmlPartManagerBase partManager )
        {
            // Only a default case exists, so the loop has no effect beyond resolving each name;
            // calls remain only in builds defining DEBUG.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region pivotCaches
        #region slicer
        /// <summary>
        /// Parse the given xml element declared complex type slicer.
        /// </summary>
        public static void ReadSlicerElement( XmlPartManagerBase partManager, out string idValue)
        {
            // Only the relationship id attribute is read, and idValue stays null if it is absent.
            idValue = null;            

            foreach (AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                string attributeNameString = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeNameString)
                {
                    // The case label is the relationships-namespace-qualified name of id, so a
                    // plain unqualified id attribute does not match.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        {
                            idValue = currentCategoryAttribute.Value;
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region slicer

        #region slicerCache
        /// <summary>
        /// Parse the given xml element declared complex type slicerCache.
        /// </summary>
        public static void ReadSlicerCacheElement(
            XmlPartManagerBase partManager
            , out string idValue
            )
        {
            // Same matching as ReadSlicerElement; if the qualified relationship-id name changes,
            // both readers and both slicer writers must change together.
            idValue = null;

            foreach (AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                string attributeNameString = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeNameString)
                {
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        {
                            idValue = currentCategoryAttribute.Value;
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region slicerCache
        #region slicerCaches
        /// <summary>
        /// Parse the given xml element declared complex type slicerCaches.
        /// </summary>
        [System.Diagnostics.Conditional( "DEBUG" )]
        public static void ReadSlicerCachesElement( XmlPartManagerBase partManager )
        {
            // Resolves and discards every attribute name; calls remain only in builds defining
            // DEBUG.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    default:
                        {
                            break;
                        }
                }
            }
        }

        #endregion // #region slicerCaches

        #region slicerList
        /// <summary>
        /// Parse the given xml element declared complex type slicerList.
        /// </summary>
        [System.Diagnostics.Conditional( "DEBUG" )]
        public static void ReadSlicerListElement( XmlPartManagerBase partManager )
        {
            // Resolves and discards every attribute name, like ReadSlicerCachesElement; calls
            // remain only in builds defining DEBUG.
            foreach ( AttributeValue currentCategoryAttribute in partManager.XmlReadManager.CurrentElementAttributes )
            {
                var attributeName = currentCategoryAttribute.AttributeName;

                switch ( attributeName.GetStrictQualifiedName( partManager.DocumentManager ) )
                {
                    default:
                        {
                            break;
                        }
                }
            }
		}

		#endregion // #region slicerList

        #endregion // Reading Methods
        #region Writing Methods

        #region dataValidation
        /// <summary>
        /// Write an element of type dataValidation.
        /// </summary>
        public static void WriteDataValidationElement( XmlPartManagerBase partManager
            , ST_DataValidationType typeValue = ST_DataValidationType.none
            , ST_DataValidationErrorStyle errorStyleValue = ST_DataValidationErrorStyle.stop
            , ST_DataValidationImeMode imeModeValue = ST_DataValidationImeMode.noControl
            , ST_DataValidationOperator operatorValue = ST_DataValidationOperator.between
            , bool allowBlankValue = false
            , bool showDropDownValue = false
            , bool showInputMessageValue = false
            , bool showErrorMessageValue = false
            , string errorTitleValue = null
            , string errorValue = null
            , string promptTitleValue = null
            , string promptValue = null
            )
        {
            // Opens the x14 dataValidation element and writes only attributes. Any later content
            // and the end tag are left to the caller.
            partManager.XmlWriteManager.WriteStartElement( dataValidation, _NamespacePrefix );

            // One scratch string is reused for each attribute value.
            string value;
            // Each enum attribute is written only when it differs from its parameter default,
            // which is also what ReadDataValidationElement assumes when the attribute is absent.
            // For example, operatorValue between writes no operator attribute and reads back as
            // between.
            if ( typeValue != ST_DataValidationType.none )
            {
                value = GetEnumAttributeString( typeValue );
                partManager.XmlWriteManager.WriteAttribute( type_Attribute, value );
            }

            if ( errorStyleValue != ST_DataValidationErrorStyle.stop )
            {
                value = GetEnumAttributeString( errorStyleValue );
                partManager.XmlWriteManager.WriteAttribute( errorStyle_Attribute, value );
            }

            if ( imeModeValue != ST_DataValidationImeMode.noControl )
            {
                value = GetEnumAttributeString( imeModeValue );
                partManager.XmlWriteManager.WriteAttribute( imeMode_Attribute, value );
            }

            if ( operatorValue != ST_DataValidationOperator.between )
            {
                value = GetEnumAttributeString( operatorValue );
                partManager.XmlWriteManager.WriteAttribute( operator_Attribute, value );
            }

            // Flags are written only when true, so false is conveyed by absence.
            if ( allowBlankValue )
            {
                value = ST_OnOff.ToString( allowBlankValue );
                partManager.XmlWriteManager.WriteAttribute( allowBlank_Attribute, value );
            }

            if ( showDropDownValue )
            {
                value = ST_OnOff.ToString( showDropDownValue );
                partManager.XmlWriteManager.WriteAttribute( showDropDown_Attribute, value );
            }

            if ( showInputMessageValue )
            {
                value = ST_OnOff.ToString( showInputMessageValue );
                partManager.XmlWriteManager.WriteAttribute( showInputMessage_Attribute, value );
            }

            if ( showErrorMessageValue )
            {
                value = ST_OnOff.ToString( showErrorMessageValue );
                partManager.XmlWriteManager.WriteAttribute( showErrorMessage_Attribute, value );
            }

            // The four text attributes are written with no default check, so what happens for a
            // null value is decided by WriteAttribute.
            value = errorTitleValue;
            partManager.XmlWriteManager.WriteAttribute( errorTitle_Attribute, value );

            value = errorValue;
            partManager.XmlWriteManager.WriteAttribute( error_Attribute, value );

            value = promptTitleValue;
            partManager.XmlWriteManager.WriteAttribute( promptTitle_Attribute, value );

            value = promptValue;
            partManager.XmlWriteManager.WriteAttribute( prompt_Attribute, value );
        }
        #endregion // #region dataValidation

        #region dataValidations
        /// <summary>
        /// Write an element of type dataValidations.
        /// </summary>
        public static void WriteDataValidationsElement( XmlPartManagerBase partManager
            , bool disablePromptsValue = false
            , uint? xWindowValue = null
            , uint? yWindowValue = null
            , uint? countValue = null
            )
        {
            // Opens the dataValidations container. The flag is written only when set and each
            // nullable number only when it has a value, so null reads back as null through
            // ReadDataValidationsElement.
            partManager.XmlWriteManager.WriteStartElement( dataValidations, _NamespacePrefix );

            string value;
            if ( disablePromptsValue )
            {
                value = ST_OnOff.ToString( disablePromptsValue );
                partManager.XmlWriteManager.WriteAttribute( disablePrompts_Attribute, value );
            }

            if ( xWindowValue != null )
            {
                // The invariant culture matches the invariant parse on the reading side; for
                // example, 1200 is written as 1200.
                value = xWindowValue.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( xWindow_Attribute, value );
            }

            if ( yWindowValue != null )
            {
                value = yWindowValue.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( yWindow_Attribute, value );
            }

            if ( countValue != null )
            {
                value = countValue.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( count_Attribute, value );
            }
        }
        #endregion // #region dataValidations

        #region formula1
        /// <summary>
        /// Write an element of type formula1.
        /// </summary>
        public static void WriteFormula1Element( XmlPartManagerBase partManager )
        {
            // Opens a formula1 element without attributes; its text and end tag come from the
            // caller.
            partManager.XmlWriteManager.WriteStartElement( formula1, _NamespacePrefix );
        }
        #endregion // #region formula1

        #region formula2
        /// <summary>
        /// Write an element of type formula2.
        /// </summary>
        public static void WriteFormula2Element( XmlPartManagerBase partManager )
        {
            // Opens a formula2 element in the same way as WriteFormula1Element.
            partManager.XmlWriteManager.WriteStartElement( formula2, _NamespacePrefix );
        }
        #endregion // #region formula2

        #region cfRule
        /// <summary>
        /// Write an element of type ST_Cfvo.
        /// </summary>
        public static void WriteCfvoElement( XmlPartManagerBase partManager, ST_CfvoType typeValue, bool gteValue = true )
        {

            // type is always written. gte is written only when false, so its default of true is
            // conveyed by absence.
            partManager.XmlWriteManager.WriteStartElement( cfvo, _NamespacePrefix );
            string value = GetEnumAttributeString( typeValue );
            partManager.XmlWriteManager.WriteAttribute( type_Attribute, value );

            if ( !gteValue )
            {
                value = ST_OnOff.ToString( gteValue );
                // gte is written under a literal name rather than an attribute constant.
                partManager.XmlWriteManager.WriteAttribute( "gte", value );
            }
        }
        #endregion // cfRule
 

        #region cfRule
        /// <summary>
        /// Writes an x14 cfRule by delegating to SpreadsheetMLMain.WriteCfRuleElement with this
        /// namespace's cfRule name. Only type, priority, stopIfTrue, operator, id and activePresent
        /// come from the caller.
        /// </summary>
        public static void WriteCfRuleElement(XmlPartManagerBase partManager, string id, ST_CfType? typeValue = null
            , int priorityValue = 0
            , bool stopIfTrueValue = false
            , ST_ConditionalFormattingOperator? operatorValue = null
            , bool? activePresent = null
            )
        {
            // These nine locals fix dxfId, aboveAverage, percent, bottom, text, timePeriod, rank,
            // stdDev and equalAverage to null for every rule written through this method, so
            // callers cannot set those values here.
            uint? dxfIdValue = null;
            bool? aboveAverageValue = null;
            bool? percentValue = null;
            bool? bottomValue = null;
            string text = null;
            ST_TimePeriod? timePeriod = null;
            uint? rankValue = null;
            int? stdDev = null;
            bool? equalAverage = null;

            // The argument order must match the callee's parameter list exactly. Neighbours such
            // as aboveAverageValue, percentValue and bottomValue share the type bool?, so swapping
            // them would still compile.
            SpreadsheetMLMain.WriteCfRuleElement( partManager, SpreadsheetML2009Main.cfRule, typeValue, dxfIdValue, priorityValue, stopIfTrueValue, aboveAverageValue
                                                , percentValue, bottomValue, operatorValue, text, timePeriod, rankValue, stdDev, equalAverage, id, activePresent );
        }

        #endregion // cfRule
 
          /// <summary>
          /// Writes id as a whole string element through the shared WriteXmlStringElement helper,
          /// passing Namespace explicitly; it is the writing side of ReadIdElement.
          /// </summary>
          public static void WriteIdElement( XmlPartManagerBase partManager, String value )
               {
                   WriteXmlStringElement( partManager, id, Namespace, value, null, PreserveSpaceMode.None );
               }

       
        #region cfIcon
        /// <summary>
        /// Write an element of type cfIcon.
        /// </summary>
        public static void WriteCfIconElement( XmlPartManagerBase partManager, ST_IconSetType iconSet, uint iconId )
        {
            // Both attributes are always written with no default check, so an iconId of 0 is
            // emitted as "0".
            partManager.XmlWriteManager.WriteStartElement( cfIcon, _NamespacePrefix );
            String value = GetEnumAttributeString( iconSet );
            partManager.XmlWriteManager.WriteAttribute( iconSet_Attribute, value );
            value = iconId.ToString( CultureInfo.InvariantCulture );
            partManager.XmlWriteManager.WriteAttribute( iconId_Attribute, value );
        }
        #endregion // #region cfIcon
        #region colorScale
        /// <summary>
        /// Write an element of type colorScale.
        /// </summary>
        public static void WriteColorScaleElement( XmlPartManagerBase partManager )
        {
            // Only opens the element; the colour scale's children and end tag are written by the
            // caller.
            partManager.XmlWriteManager.WriteStartElement( colorScale, _NamespacePrefix );
        }

        #endregion // colorScale

        #region conditionalFormattings

        public static void WriteConditionalFormattingsElement( XmlPartManagerBase partManager )
        {
            // Opens the container for x14 conditionalFormatting elements; the caller writes each
            // child and closes the container.
            partManager.XmlWriteManager.WriteStartElement( conditionalFormattings, _NamespacePrefix );
        }

        #endregion // #region conditionalFormattings

        #region conditionalFormatting

        public static void WriteConditionalFormattingElement( XmlPartManagerBase partManager, string xmAttributeValue, bool? isPivot )
        {
            // A non-empty xmAttributeValue is written as an xmlns:xm namespace declaration on this
            // element, while null or empty writes none. pivot appears only when isPivot is true;
            // null and false both write nothing.
            partManager.XmlWriteManager.WriteStartElement( conditionalFormatting, _NamespacePrefix );

            string value;
            if ( !string.IsNullOrEmpty( xmAttributeValue ) )
            {
                value = xmAttributeValue;
                // The cast on null settles which WriteAttribute overload is chosen, the one taking
                // prefix xmlns and local name xm separately.
                partManager.XmlWriteManager.WriteAttribute( "xmlns", "xm", (string)null, value );
            }
            if ( isPivot != null && isPivot.Value )
            {
                value = ST_OnOff.ToString( isPivot.Value );
                partManager.XmlWriteManager.WriteAttribute( "pivot", value );
            }
        }

        #endregion // #region conditionalFormatting

        #region databar

        /// <summary>
        /// Write an element of type dataBar.
        /// </summary>
        public static void WriteDatabarElement( XmlPartManagerBase partManager
            , uint? minLength
            , uint? maxLength
            , bool? showValue
            , bool? border
            , bool? gradient
            , ST_DataBarDirection? direction
            , bool? negativeBarColorSameAsPositive
            , bool? negativeBarBorderColorSameAsPositive
            , ST_DataBarAxisPosition? axisPosition
            )
        {
            // Each attribute is written only when it has a value and that value differs from the
            // one treated as default. showValue, gradient and negativeBarBorderColorSameAsPositive
            // are written only when false, and border and negativeBarColorSameAsPositive only when
            // true. For example, gradient true and border false both write nothing, and
            // ReadDatabarElement then returns null for them rather than the values passed here.
            partManager.XmlWriteManager.WriteStartElement( dataBar, _NamespacePrefix );

            string value;
            if ( minLength != null )
            {
                value = minLength.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( minLength_Attribute, value );
            }

            if ( maxLength != null )
            {
                value = maxLength.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( maxLength_Attribute, value );
            }

            if ( showValue != null && !showValue.Value )
            {
                value = ST_OnOff.ToString( showValue.Value );
                partManager.XmlWriteManager.WriteAttribute( "showValue", value );
            }

            if ( border != null && border.Value )
            {
                value = ST_OnOff.ToString( border.Value );
                partManager.XmlWriteManager.WriteAttribute( border_Attribute, value );
            }

            if ( gradient != null && !gradient.Value )
            {
                value = ST_OnOff.ToString( gradient.Value );
                partManager.XmlWriteManager.WriteAttribute( gradient_Attribute, value );
            }

            // direction and axisPosition are skipped when null or at context and automatic
            // respectively, the same members the reader passes to its enum parser.
            if ( direction != null && direction != ST_DataBarDirection.context )
            {
                value = GetEnumAttributeString( direction.Value );
                partManager.XmlWriteManager.WriteAttribute( direction_Attribute, value );
            }

            if ( negativeBarColorSameAsPositive != null && negativeBarColorSameAsPositive.Value )
            {
                value = ST_OnOff.ToString( negativeBarColorSameAsPositive.Value );
                partManager.XmlWriteManager.WriteAttribute( negativeBarColorSameAsPositive_Attribute, value );
            }

            if ( negativeBarBorderColorSameAsPositive != null && !negativeBarBorderColorSameAsPositive.Value )
            {
                value = ST_OnOff.ToString( negativeBarBorderColorSameAsPositive.Value );
                partManager.XmlWriteManager.WriteAttribute( negativeBarBorderColorSameAsPositive_Attribute, value );
            }

            if ( axisPosition != null && axisPosition != ST_DataBarAxisPosition.automatic )
            {
                value = GetEnumAttributeString( axisPosition.Value );
                partManager.XmlWriteManager.WriteAttribute( axisPosition_Attribute, value );
            }
        }
        #endregion // #region databar

        #region oleItem

        /// <summary>
        /// Write an element of type oleItem.
        /// </summary>
        public static void WriteOleItemElement( XmlPartManagerBase partManager
            , string nameValue = null
            , bool iconValue = false
            , bool adviseValue = false
            , bool preferPicValue = false
            )
        {
            partManager.XmlWriteManager.WriteStartElement( oleItem, _NamespacePrefix );

            // name is written with no null check. The flags below are written only when true,
            // matching the false defaults in ReadOleItemElement.
            string value = nameValue;
            partManager.XmlWriteManager.WriteAttribute( name_Attribute, value );

            if ( iconValue )
            {
                value = ST_OnOff.ToString( iconValue );
                partManager.XmlWriteManager.WriteAttribute( icon_Attribute, value );
            }

            if ( adviseValue )
            {
                value = ST_OnOff.ToString( adviseValue );
                partManager.XmlWriteManager.WriteAttribute( advise_Attribute, value );
            }

            if ( preferPicValue )
            {
                value = ST_OnOff.ToString( preferPicValue );
                partManager.XmlWriteManager.WriteAttribute( preferPic_Attribute, value );
            }
        }

        #endregion // #region oleItem

        #region pivotCaches
        /// <summary>
        /// Write an element of type pivotCaches.
        /// </summary>
        public static void WritePivotCachesElement( XmlPartManagerBase partManager )
        {
            // Only opens pivotCaches; the caller writes its children and the end tag.
            partManager.XmlWriteManager.WriteStartElement( pivotCaches, _NamespacePrefix );
        }

        #endregion // #region pivotCaches

        #region slicer
        /// <summary>
        /// Write an element of type slicer.
        /// </summary>
        public static void WriteSlicerElement( XmlPartManagerBase partManager, string idValue )
        {
            // Writes the relationship id under its relationships-namespace-qualified name, the
            // same string ReadSlicerElement matches, so the reader finds it again.
            partManager.XmlWriteManager.WriteStartElement( slicer, _NamespacePrefix );

            String value = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", value);
        }

        #endregion // #region slicer

        #region slicerCache
        /// <summary>
        /// Write an element of type slicerCache.
        /// </summary>
        public static void WriteSlicerCacheElement( XmlPartManagerBase partManager, string idValue )
        {
            // Mirrors WriteSlicerElement for slicerCache: the same qualified relationship-id name
            // is used, and the value is written as given.
            partManager.XmlWriteManager.WriteStartElement( slicerCache, _NamespacePrefix );
            String value = idValue;
            partManager.XmlWriteManager.WriteAttribute( "http://purl.oclc.org/ooxml/officeDocument/relationships/id", value );
        }

        #endregion // #region slicerCache
        #region slicerCaches
        /// <summary>
        /// Write an element of type slicerCaches.
        /// </summary>
        public static void WriteSlicerCachesElement( XmlPartManagerBase partManager )
        {
            // Opens the slicerCaches container with no attributes; children and the end tag come
            // from the caller.
            partManager.XmlWriteManager.WriteStartElement( slicerCaches, _NamespacePrefix );
        }

        #endregion // #region slicerCaches

        #region slicerList
        /// <summary>
        /// Write an element of type slicerList.
        /// </summary>
        public static void WriteSlicerListElement( XmlPartManagerBase partManager )
        {
            // Opens the slicerList element with no attributes; the caller supplies its content and
            // closes it.
            partManager.XmlWriteManager.WriteStartElement( slicerList, _NamespacePrefix );
        }

        #endregion // #region slicerList

        #endregion // Writing Methods
    }
}
