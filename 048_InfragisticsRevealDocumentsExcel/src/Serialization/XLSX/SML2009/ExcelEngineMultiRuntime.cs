/*
 * Models four conditional formatting elements of a spreadsheet XML part: a data bar, a color
 * scale, a formatting rule and the container that ties rules to a cell range. Each class keeps
 * child content and attribute values in private fields behind plain get/set properties. Attribute
 * fields are nullable, so an absent attribute (null) stays distinct from an explicit value. The
 * static Read methods scan the attributes of the element the reader is positioned on and hand
 * recognized values back through out parameters. The static Write methods open an element and emit
 * one attribute per non-null argument, leaving the element open for the caller. The color scale's
 * Read and Write throw instead.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// Describes the simplest types of bars that can appear as the visual representation of a data bar.
    /// </summary>
    internal class CT_DataBar_SML2009
    {
        /// <summary>
        /// Declared fallbacks for the optional data bar attributes. Nothing in this class applies
        /// them: Read leaves a missing attribute null and Write skips null arguments, so these
        /// constants are the values a consumer should assume when the matching property is null.
        /// The two "same as positive" defaults differ: the border one is true and the fill one is
        /// false, so they must not be swapped.
        /// </summary>
        internal const bool DefaultNegativeBarBorderColorSameAsPositive = true;

        internal const bool DefaultNegativeBarColorSameAsPositive = false;

        internal const bool DefaultGradient = true;

        internal const bool DefaultBorder = false;

        internal const bool DefaultShowValue = true;

        /// <summary>
        /// With both defaults in force the maximum (90) exceeds the minimum (10). No code here
        /// checks that a read MinLength stays below MaxLength, so an element with minLength 50 and
        /// maxLength 20 is stored exactly as given.
        /// </summary>
        internal const uint DefaultMaxLength = 90;

        internal const uint DefaultMinLength = 10;

        /// <summary>
        /// Child list of CT_Cfvo entries. It starts null because the constructor creates no list,
        /// so code that adds entries must assign a list first.
        /// </summary>
        private System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> cfvoField;

        /// <summary>
        /// The five ColorInfo fields hold child element content, not attributes, so neither Read
        /// nor Write touches them; filling them is the caller's job.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo fillColorField;

        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo borderColorField;

        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo negativeFillColorField;

        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo negativeBorderColorField;

        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo axisColorField;

        /// <summary>
        /// From here down, each field backs one XML attribute. Null means the attribute was absent,
        /// which differs from an explicit value equal to the default. Passing these values
        /// unchanged to Write therefore reproduces only the attributes that were present.
        /// </summary>
        private System.Nullable<uint> minLengthField;

        private System.Nullable<uint> maxLengthField;

        private System.Nullable<bool> showValueField;

        private System.Nullable<bool> borderField;

        private System.Nullable<bool> gradientField;

        /// <summary>
        /// Enum-typed attribute; its text form is produced and parsed by the
        /// XmlNamespaceDefinitionBase helpers used in Read and Write.
        /// </summary>
        private System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection> directionField;

        private System.Nullable<bool> negativeBarColorSameAsPositiveField;

        private System.Nullable<bool> negativeBarBorderColorSameAsPositiveField;

        private System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition> axisPositionField;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public CT_DataBar_SML2009()
        {
        }

        /// <summary>
        /// Gets or sets the Cfvo property.
        /// </summary>
        public System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> Cfvo
        {
            // Returns the stored list itself, so adding to the result changes this object. The
            // setter keeps the caller's list by reference rather than copying it, so later edits
            // to that list show up here too.
            get
            {
                return this.cfvoField;
            }
            set
            {
                this.cfvoField = value;
            }
        }

        /// <summary>
        /// Gets or sets the FillColor property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo FillColor
        {
            get
            {
                return this.fillColorField;
            }
            set
            {
                this.fillColorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the BorderColor property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo BorderColor
        {
            get
            {
                return this.borderColorField;
            }
            set
            {
                this.borderColorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the NegativeFillColor property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo NegativeFillColor
        {
            get
            {
                return this.negativeFillColorField;
            }
            set
            {
                this.negativeFillColorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the NegativeBorderColor property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo NegativeBorderColor
        {
            get
            {
                return this.negativeBorderColorField;
            }
            set
            {
                this.negativeBorderColorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the AxisColor property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo AxisColor
        {
            get
            {
                return this.axisColorField;
            }
            set
            {
                this.axisColorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MinLength property.
        /// </summary>
        public System.Nullable<uint> MinLength
        {
            // Null means the minLength attribute was absent; the getter does not substitute
            // DefaultMinLength.
            get
            {
                return this.minLengthField;
            }
            set
            {
                this.minLengthField = value;
            }
        }

        /// <summary>
        /// Gets or sets the MaxLength property.
        /// </summary>
        public System.Nullable<uint> MaxLength
        {
            // Null means the maxLength attribute was absent; the getter returns null rather than
            // DefaultMaxLength, so callers needing a number must apply the default themselves.
            get
            {
                return this.maxLengthField;
            }
            set
            {
                this.maxLengthField = value;
            }
        }

        /// <summary>
        /// Gets or sets the ShowValue property.
        /// </summary>
        public System.Nullable<bool> ShowValue
        {
            // A null ShowValue stands for the declared default of true, not false. Code that tests
            // only for true treats an absent attribute as "hide", unlike the default.
            get
            {
                return this.showValueField;
            }
            set
            {
                this.showValueField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Border property.
        /// </summary>
        public System.Nullable<bool> Border
        {
            get
            {
                return this.borderField;
            }
            set
            {
                this.borderField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Gradient property.
        /// </summary>
        public System.Nullable<bool> Gradient
        {
            get
            {
                return this.gradientField;
            }
            set
            {
                this.gradientField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Direction property.
        /// </summary>
        public System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection> Direction
        {
            // Null means no direction attribute was present. Write emits the attribute only when a
            // value is passed, so null round-trips as absence.
            get
            {
                return this.directionField;
            }
            set
            {
                this.directionField = value;
            }
        }

        /// <summary>
        /// Gets or sets the NegativeBarColorSameAsPositive property.
        /// </summary>
        public System.Nullable<bool> NegativeBarColorSameAsPositive
        {
            // When null, DefaultNegativeBarColorSameAsPositive (false) is the declared fallback,
            // unlike the border counterpart below, whose default is true.
            get
            {
                return this.negativeBarColorSameAsPositiveField;
            }
            set
            {
                this.negativeBarColorSameAsPositiveField = value;
            }
        }

        /// <summary>
        /// Gets or sets the NegativeBarBorderColorSameAsPositive property.
        /// </summary>
        public System.Nullable<bool> NegativeBarBorderColorSameAsPositive
        {
            get
            {
                return this.negativeBarBorderColorSameAsPositiveField;
            }
            set
            {
                this.negativeBarBorderColorSameAsPositiveField = value;
            }
        }

        /// <summary>
        /// Gets or sets the AxisPosition property.
        /// </summary>
        public System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition> AxisPosition
        {
            // Enum-valued like Direction. Null here leaves the axisPosition attribute out of
            // written output entirely.
            get
            {
                return this.axisPositionField;
            }
            set
            {
                this.axisPositionField = value;
            }
        }

        // Read the current element's attributes.
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<uint> minLength, out System.Nullable<uint> maxLength, out System.Nullable<bool> showValue, out System.Nullable<bool> border, out System.Nullable<bool> gradient, out System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection> direction, out System.Nullable<bool> negativeBarColorSameAsPositive, out System.Nullable<bool> negativeBarBorderColorSameAsPositive, out System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition> axisPosition)
        {
            // Every out parameter is first set to null, because C# requires each out to be
            // assigned before return. Any attribute missing from the element therefore comes back
            // null rather than as its Default constant.
            minLength = default(System.Nullable<uint>);
            maxLength = default(System.Nullable<uint>);
            showValue = default(System.Nullable<bool>);
            border = default(System.Nullable<bool>);
            gradient = default(System.Nullable<bool>);
            direction = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection>);
            negativeBarColorSameAsPositive = default(System.Nullable<bool>);
            negativeBarBorderColorSameAsPositive = default(System.Nullable<bool>);
            axisPosition = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition>);

            // Iterates the attributes of the element the reader currently sits on. Read neither
            // advances the reader nor looks at child elements, so the caller must position it on
            // the data bar start element before calling.
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrValue = attr.Value;
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeNameQualifiedNameInfo = attr.AttributeName;
                // Dispatches on the strict qualified name resolved through the document manager.
                // Names not listed fall through the switch and are silently ignored. If the same
                // name occurred twice, the later assignment would overwrite the earlier one.
                switch (attributeNameQualifiedNameInfo.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager))
                {
                    case "minLength":
                        // uint.Parse with the invariant culture: "10" gives 10, while "-1" or a
                        // value above 4294967295 throws OverflowException and non-numeric text
                        // throws FormatException. The exception propagates out of Read, so no
                        // values reach the caller.
                        minLength = uint.Parse(attrValue, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "maxLength":
                        maxLength = uint.Parse(attrValue, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "showValue":
                        // ST_OnOff.ParseBool turns the attribute text into a bool; the same helper
                        // serves every boolean attribute in this switch.
                        showValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "border":
                        border = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "gradient":
                        gradient = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "direction":
                        // Enum attributes go through ParseAttributeEnumValue, which receives the
                        // enum's default value as its second argument. The result is then wrapped
                        // into the nullable out parameter.
                        direction = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection>(attrValue, default(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection));
                        break;
                    case "negativeBarColorSameAsPositive":
                        negativeBarColorSameAsPositive = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "negativeBarBorderColorSameAsPositive":
                        negativeBarBorderColorSameAsPositive = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "axisPosition":
                        axisPosition = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition>(attrValue, default(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition));
                        break;
                }
            }
        }

        // Writes out the XML for an instance of this class.
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition> axisPosition = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarAxisPosition>), System.Nullable<bool> border = default(System.Nullable<bool>), System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection> direction = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_DataBarDirection>), System.Nullable<bool> gradient = default(System.Nullable<bool>), System.Nullable<uint> maxLength = default(System.Nullable<uint>), System.Nullable<uint> minLength = default(System.Nullable<uint>), System.Nullable<bool> negativeBarBorderColorSameAsPositive = default(System.Nullable<bool>), System.Nullable<bool> negativeBarColorSameAsPositive = default(System.Nullable<bool>), System.Nullable<bool> showValue = default(System.Nullable<bool>))
        {
            // Opens the element first so that the attributes below attach to it. The method never
            // closes it, leaving any child content and the end tag to the caller.
            partManager.XmlWriteManager.WriteStartElement(elementName, null);
            // Scratch variables shared by every block below. Each block sets both before writing,
            // so no value carries over from one attribute to the next.
            string attributeValue = null;
            string attrName = null;

            // Attributes are written in alphabetical order of name, which matches the parameter
            // order but not Read's order. Only arguments that have a value produce an attribute,
            // so calling Write with just partManager and elementName yields a bare start element.
            if (axisPosition.HasValue)
            {
                attrName = "axisPosition";
                // Enum values become text through GetEnumAttributeString, the writing counterpart
                // of the parse call used in Read.
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(axisPosition.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (border.HasValue)
            {
                attrName = "border";
                // Booleans are written through ST_OnOff.ToString, mirroring ST_OnOff.ParseBool in
                // Read, so values read from a file can be written back.
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(border.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (direction.HasValue)
            {
                attrName = "direction";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(direction.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (gradient.HasValue)
            {
                attrName = "gradient";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(gradient.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (maxLength.HasValue)
            {
                attrName = "maxLength";
                // The invariant culture matches the parse in Read, so a value of 90 is written as
                // "90" and reads back as 90 whatever the thread culture is.
                attributeValue = maxLength.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (minLength.HasValue)
            {
                attrName = "minLength";
                attributeValue = minLength.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            // negativeBarBorderColorSameAsPositive is written before
            // negativeBarColorSameAsPositive, following alphabetical order, although Read and the
            // properties list them the other way round.
            if (negativeBarBorderColorSameAsPositive.HasValue)
            {
                attrName = "negativeBarBorderColorSameAsPositive";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(negativeBarBorderColorSameAsPositive.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (negativeBarColorSameAsPositive.HasValue)
            {
                attrName = "negativeBarColorSameAsPositive";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(negativeBarColorSameAsPositive.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (showValue.HasValue)
            {
                attrName = "showValue";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(showValue.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
        }
    }
}

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// Specifies settings for a color scale presentation of conditional formatting.
    /// </summary>
    internal class CT_ColorScale_SML2009
    {

        /// <summary>
        /// Child list of CT_Cfvo entries, null until assigned, since the constructor creates
        /// nothing.
        /// </summary>
        private System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> cfvoField;

        /// <summary>
        /// A single ColorInfo, not a list, even though the Cfvo entries form a list.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo colorField;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public CT_ColorScale_SML2009()
        {
        }
        /// <summary>
        /// Gets or sets the Cfvo property.
        /// </summary>
        public System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Cfvo> Cfvo
        {
            // Returns the stored list by reference; changes made through the result affect this
            // object.
            get
            {
                return this.cfvoField;
            }
            set
            {
                this.cfvoField = value;
            }
        }
        /// <summary>
        /// Gets or sets the Color property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.ColorInfo Color
        {
            get
            {
                return this.colorField;
            }
            set
            {
                this.colorField = value;
            }
        }


        /// <summary>
        /// Always throws NotSupportedException, so it must not be called. This class's data lives
        /// only in Cfvo and Color, which no method in the class reads.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
        {
            throw new System.NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
        }

        /// <summary>
        /// Also always throws. Unlike the other Write methods in this file, it never opens an
        /// element, so a caller that routes every class through Write fails here before any output.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName)
        {
            throw new System.NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
        }
    }
}

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// Describes a conditional formatting rule.
    /// </summary>
    internal class CT_CfRule_SML2009
    {
        /// <summary>
        /// Declared fallbacks for the optional boolean rule attributes. As with the data bar, Read
        /// and Write never substitute them, so a null property means "use this constant".
        /// AboveAverage is the only one of the six that defaults to true.
        /// </summary>
        internal const bool DefaultActivePresent = false;

        internal const bool DefaultEqualAverage = false;

        internal const bool DefaultBottom = false;

        internal const bool DefaultPercent = false;

        internal const bool DefaultAboveAverage = true;

        internal const bool DefaultStopIfTrue = false;

        /// <summary>
        /// Formula strings held in a list, null until assigned; nothing in this class parses or
        /// validates them.
        /// </summary>
        private System.Collections.Generic.List<string> fField;

        /// <summary>
        /// These child-element fields are typed with the SML classes CT_ColorScale, CT_DataBar and
        /// CT_IconSet, not the SML2009 classes in this document. Read and Write touch none of them,
        /// so they are filled and emitted by the caller.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_ColorScale colorScaleField;

        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DataBar dataBarField;

        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_IconSet iconSetField;

        /// <summary>
        /// Differential formatting child; like the other child fields, neither Read nor Write
        /// handles it.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Dxf dxfField;

        private CT_ExtensionList extLstField;

        /// <summary>
        /// Attribute-backed fields start here; null in each means the attribute was absent from the
        /// element.
        /// </summary>
        private System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType> typeField;

        /// <summary>
        /// Priority and StdDev are signed int while Rank is uint, so negative text parses for the
        /// first two but throws for Rank.
        /// </summary>
        private System.Nullable<int> priorityField;

        private System.Nullable<bool> stopIfTrueField;

        private System.Nullable<bool> aboveAverageField;

        private System.Nullable<bool> percentField;

        private System.Nullable<bool> bottomField;

        private System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator> operatorField;

        /// <summary>
        /// Plain string attributes (text here and id below) use null, not an empty string, to mark
        /// absence, since Write tests only for null.
        /// </summary>
        private string textField;

        private System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod> timePeriodField;

        private System.Nullable<uint> rankField;

        private System.Nullable<int> stdDevField;

        private System.Nullable<bool> equalAverageField;

        private System.Nullable<bool> activePresentField;

        private string idField;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public CT_CfRule_SML2009()
        {
        }

        /// <summary>
        /// Gets or sets the F property.
        /// </summary>
        public System.Collections.Generic.List<string> F
        {
            // Returns the same list instance that was stored; the setter keeps the caller's
            // reference without copying.
            get
            {
                return this.fField;
            }
            set
            {
                this.fField = value;
            }
        }

        /// <summary>
        /// Gets or sets the ColorScale property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_ColorScale ColorScale
        {
            get
            {
                return this.colorScaleField;
            }
            set
            {
                this.colorScaleField = value;
            }
        }
        /// <summary>
        /// Gets or sets the DataBar property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DataBar DataBar
        {
            get
            {
                return this.dataBarField;
            }
            set
            {
                this.dataBarField = value;
            }
        }
        /// <summary>
        /// Gets or sets the IconSet property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_IconSet IconSet
        {
            get
            {
                return this.iconSetField;
            }
            set
            {
                this.iconSetField = value;
            }
        }
        /// <summary>
        /// Gets or sets the Dxf property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_Dxf Dxf
        {
            get
            {
                return this.dxfField;
            }
            set
            {
                this.dxfField = value;
            }
        }

        /// <summary>
        /// Gets or sets the ExtLst property.
        /// </summary>
        public CT_ExtensionList ExtLst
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
        /// Gets or sets the Type property.
        /// </summary>
        public System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType> Type
        {
            get
            {
                // Null means no type attribute. The other attributes are kept regardless of the
                // type value; nothing here checks which ones suit which rule type.
                return this.typeField;
            }
            set
            {
                this.typeField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Priority property.
        /// </summary>
        public System.Nullable<int> Priority
        {
            get
            {
                // Stored as read; nothing here checks that priorities are unique or positive
                // across rules.
                return this.priorityField;
            }
            set
            {
                this.priorityField = value;
            }
        }

        /// <summary>
        /// Gets or sets the StopIfTrue property.
        /// </summary>
        public System.Nullable<bool> StopIfTrue
        {
            get
            {
                return this.stopIfTrueField;
            }
            set
            {
                this.stopIfTrueField = value;
            }
        }

        /// <summary>
        /// Gets or sets the AboveAverage property.
        /// </summary>
        public System.Nullable<bool> AboveAverage
        {
            get
            {
                return this.aboveAverageField;
            }
            set
            {
                this.aboveAverageField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Percent property.
        /// </summary>
        public System.Nullable<bool> Percent
        {
            get
            {
                return this.percentField;
            }
            set
            {
                this.percentField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Bottom property.
        /// </summary>
        public System.Nullable<bool> Bottom
        {
            get
            {
                return this.bottomField;
            }
            set
            {
                this.bottomField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Operator property.
        /// </summary>
        public System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator> Operator
        {
            get
            {
                return this.operatorField;
            }
            set
            {
                this.operatorField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Text property.
        /// </summary>
        public string Text
        {
            get
            {
                // Holds the text attribute verbatim as Read received it, with no trimming or
                // decoding.
                return this.textField;
            }
            set
            {
                this.textField = value;
            }
        }

        /// <summary>
        /// Gets or sets the TimePeriod property.
        /// </summary>
        public System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod> TimePeriod
        {
            get
            {
                return this.timePeriodField;
            }
            set
            {
                this.timePeriodField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Rank property.
        /// </summary>
        public System.Nullable<uint> Rank
        {
            get
            {
                // Unsigned, so any value that parsed is zero or more; null means the rank
                // attribute was absent.
                return this.rankField;
            }
            set
            {
                this.rankField = value;
            }
        }

        /// <summary>
        /// Gets or sets the StdDev property.
        /// </summary>
        public System.Nullable<int> StdDev
        {
            get
            {
                // Signed int, so a negative value such as -2 can be held; null means absent.
                return this.stdDevField;
            }
            set
            {
                this.stdDevField = value;
            }
        }

        /// <summary>
        /// Gets or sets the EqualAverage property.
        /// </summary>
        public System.Nullable<bool> EqualAverage
        {
            get
            {
                return this.equalAverageField;
            }
            set
            {
                this.equalAverageField = value;
            }
        }

        /// <summary>
        /// Gets or sets the ActivePresent property.
        /// </summary>
        public System.Nullable<bool> ActivePresent
        {
            get
            {
                return this.activePresentField;
            }
            set
            {
                this.activePresentField = value;
            }
        }
        /// <summary>
        /// Gets or sets the Id property.
        /// </summary>
        public string Id
        {
            get
            {
                // Kept as an opaque string; Read and Write copy it without checking its format.
                return this.idField;
            }
            set
            {
                this.idField = value;
            }
        }


        // Read the current element's attributes.
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType> type, out System.Nullable<int> priority, out System.Nullable<bool> stopIfTrue, out System.Nullable<bool> aboveAverage, out System.Nullable<bool> percent, out System.Nullable<bool> bottom, out System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator> @operator, out string text, out System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod> timePeriod, out System.Nullable<uint> rank, out System.Nullable<int> stdDev, out System.Nullable<bool> equalAverage, out System.Nullable<bool> activePresent, out string id)
        {
            // Each out parameter starts null, both because C# requires every out to be assigned
            // and so that absent attributes are reported as null.
            type = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType>);
            priority = default(System.Nullable<int>);
            stopIfTrue = default(System.Nullable<bool>);
            aboveAverage = default(System.Nullable<bool>);
            percent = default(System.Nullable<bool>);
            bottom = default(System.Nullable<bool>);
            @operator = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator>);
            text = default(string);
            timePeriod = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod>);
            rank = default(System.Nullable<uint>);
            stdDev = default(System.Nullable<int>);
            equalAverage = default(System.Nullable<bool>);
            activePresent = default(System.Nullable<bool>);
            id = default(string);

            // Reads only the attributes of the current element. Child elements such as formulas or
            // the data bar are not consumed here, so the caller must handle them after this
            // returns.
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrValue = attr.Value;
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeNameQualifiedNameInfo = attr.AttributeName;
                // Same dispatch as the data bar: the strict qualified name picks the case, unknown
                // names are ignored, and a repeated name keeps its last value.
                switch (attributeNameQualifiedNameInfo.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager))
                {
                    case "type":
                        type = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType>(attrValue, default(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType));
                        break;
                    case "priority":
                        // int.Parse with the invariant culture: "1" gives 1 and "-1" gives -1,
                        // while a value past 2147483647 throws OverflowException out of Read.
                        priority = int.Parse(attrValue, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "stopIfTrue":
                        stopIfTrue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "aboveAverage":
                        aboveAverage = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "percent":
                        percent = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "bottom":
                        bottom = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "operator":
                        // operator is a C# keyword, hence the @ prefix on the out parameter; the
                        // XML attribute name itself has no prefix.
                        @operator = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator>(attrValue, default(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator));
                        break;
                    case "text":
                        // text and id are taken verbatim, with no parsing, so any string the file
                        // holds is accepted.
                        text = attrValue;
                        break;
                    case "timePeriod":
                        timePeriod = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod>(attrValue, default(Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod));
                        break;
                    case "rank":
                        // uint parse: "-3" throws OverflowException here, while the same text for
                        // stdDev just below parses to -3.
                        rank = uint.Parse(attrValue, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "stdDev":
                        // Signed parse, invariant culture; "1" gives 1.
                        stdDev = int.Parse(attrValue, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "equalAverage":
                        equalAverage = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "activePresent":
                        activePresent = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                    case "id":
                        id = attrValue;
                        break;
                }
            }
        }

        // Writes out the XML for an instance of this class.
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator> @operator = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_ConditionalFormattingOperator>), System.Nullable<bool> aboveAverage = default(System.Nullable<bool>), System.Nullable<bool> activePresent = default(System.Nullable<bool>), System.Nullable<bool> bottom = default(System.Nullable<bool>), System.Nullable<bool> equalAverage = default(System.Nullable<bool>), string id = null, System.Nullable<bool> percent = default(System.Nullable<bool>), System.Nullable<int> priority = default(System.Nullable<int>), System.Nullable<uint> rank = default(System.Nullable<uint>), System.Nullable<int> stdDev = default(System.Nullable<int>), System.Nullable<bool> stopIfTrue = default(System.Nullable<bool>), string text = null, System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod> timePeriod = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_TimePeriod>), System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType> type = default(System.Nullable<Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_CfType>))
        {
            // Opens the rule element and leaves it open; formulas and other children, and the end
            // tag, are the caller's to write.
            partManager.XmlWriteManager.WriteStartElement(elementName, null);
            // Scratch name/value pair reused by every block; each block sets both before use.
            string attributeValue = null;
            string attrName = null;

            // operator is written first, then the rest in alphabetical order from aboveAverage to
            // type, which is also the parameter order after operator.
            if (@operator.HasValue)
            {
                attrName = "operator";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(@operator.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (aboveAverage.HasValue)
            {
                attrName = "aboveAverage";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(aboveAverage.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (activePresent.HasValue)
            {
                attrName = "activePresent";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(activePresent.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (bottom.HasValue)
            {
                attrName = "bottom";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(bottom.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (equalAverage.HasValue)
            {
                attrName = "equalAverage";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(equalAverage.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            // String attributes are tested against null rather than HasValue; only null suppresses
            // the attribute, and any other string is written as given.
            if (id != null)
            {
                attrName = "id";
                attributeValue = id;
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (percent.HasValue)
            {
                attrName = "percent";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(percent.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (priority.HasValue)
            {
                attrName = "priority";
                // Invariant culture matches Read, so a priority of 1 is written as "1".
                attributeValue = priority.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (rank.HasValue)
            {
                attrName = "rank";
                attributeValue = rank.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (stdDev.HasValue)
            {
                attrName = "stdDev";
                attributeValue = stdDev.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (stopIfTrue.HasValue)
            {
                attrName = "stopIfTrue";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(stopIfTrue.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            // Written verbatim; any escaping of the string is left to the write manager.
            if (text != null)
            {
                attrName = "text";
                attributeValue = text;
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            if (timePeriod.HasValue)
            {
                attrName = "timePeriod";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(timePeriod.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
            // type is written last, though Read lists it first; attribute order does not matter to
            // Read's switch.
            if (type.HasValue)
            {
                attrName = "type";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(type.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
        }
    }
}


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// Describes the conditional formatting that is applied to a range.
    /// </summary>
    internal class CT_ConditionalFormatting_SML2009
    {
        /// <summary>
        /// Fallback for the pivot attribute; Read and Write never apply it, so a null Pivot stands
        /// for false.
        /// </summary>
        internal const bool DefaultPivot = false;

        /// <summary>
        /// Rules are typed as SML.CT_CfRule, not the CT_CfRule_SML2009 class above. The list is
        /// null until assigned and is returned by reference.
        /// </summary>
        private System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_CfRule> cfRuleField;

        /// <summary>
        /// Cell range child content; Read and Write do not handle it.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref sqrefField;

        private CT_ExtensionList extLstField;

        /// <summary>
        /// The only attribute this element carries; null means absent.
        /// </summary>
        private System.Nullable<bool> pivotField;

        /// <summary>
        /// Default constructor.
        /// </summary>
        public CT_ConditionalFormatting_SML2009()
        {
        }

        /// <summary>
        /// Gets or sets the CfRule property.
        /// </summary>
        public System.Collections.Generic.List<Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_CfRule> CfRule
        {
            get
            {
                // Returns the stored list itself, so appending to it changes this object's rules.
                return this.cfRuleField;
            }
            set
            {
                this.cfRuleField = value;
            }
        }

        /// <summary>
        /// Gets or sets the Sqref property.
        /// </summary>
        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref Sqref
        {
            get
            {
                return this.sqrefField;
            }
            set
            {
                this.sqrefField = value;
            }
        }
        /// <summary>
        /// Gets or sets the ExtLst property.
        /// </summary>
        public CT_ExtensionList ExtLst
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
        /// Gets or sets the Pivot property.
        /// </summary>
        public System.Nullable<bool> Pivot
        {
            get
            {
                return this.pivotField;
            }
            set
            {
                this.pivotField = value;
            }
        }

        // Read the current element's attributes.
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<bool> pivot)
        {
            // Set to null first so an element without a pivot attribute reports null.
            pivot = default(System.Nullable<bool>);

            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                string attrValue = attr.Value;
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeNameQualifiedNameInfo = attr.AttributeName;
                // The resolved name is stored in a local before the switch, but dispatch works the
                // same as in the other Read methods.
                string attributeName = attributeNameQualifiedNameInfo.GetStrictQualifiedName(((Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase)partManager).DocumentManager);
                switch (attributeName)
                {
                    // pivot is the only recognized name; every other attribute is skipped without
                    // error.
                    case "pivot":
                        pivot = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(attrValue);
                        break;
                }
            }
        }

        // Writes out the XML for an instance of this class.
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> pivot = default(System.Nullable<bool>))
        {
            // Opens the element and leaves it open, so the caller writes the rules and range and
            // then closes it.
            partManager.XmlWriteManager.WriteStartElement(elementName, null);
            string attributeValue = null;
            string attrName = null;

            // The pivot attribute is emitted only when a value is passed; a null argument leaves
            // the element with no attributes.
            if (pivot.HasValue)
            {
                attrName = "pivot";
                attributeValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(pivot.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attributeValue);
            }
        }
    }
}
