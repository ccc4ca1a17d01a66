/*
 * Reads and writes the attributes of DrawingML main-namespace elements for a part manager, from a
 * singleton that also reports the transitional or strict namespace URI and the prefix "a". Each
 * Read method walks partManager.XmlReadManager.CurrentElementAttributes, normalizes every name
 * with GetStrictQualifiedName, and returns parsed values through out parameters that start at
 * defaults, so absent or unrecognized attributes keep those defaults. Each Write method starts an
 * element through partManager.XmlWriteManager and adds attributes, often skipping a value equal to
 * what its reader would default to, so a read-then-write round trip stays stable. Element wrappers
 * delegate to shared CT_ helpers, and element names are strict-qualified constants.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Diagnostics;
using System.Globalization;
using System.Windows.Media;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    /// <summary>
    /// The <see cref="XmlNamespaceDefinitionBase">XmlNamespaceDefinition</see> for namespace "http://schemas.openxmlformats.org/drawingml/2006/main".
    /// </summary>
    /// <remarks>
    /// <para class="note">
    /// This class is for internal use only and is not indended to be referenced by applications.
    /// </para>
    /// </remarks>
    internal sealed class DrawingMLMain : XmlNamespaceDefinitionBase
    {
        #region Member Variables

        /// <summary>
        /// Namespace URI handed out for transitional documents; GetNamespaceUri also falls back to
        /// it when given a conformance value it does not recognize.
        /// </summary>
        private const string NamespaceTransitional = @"http://schemas.openxmlformats.org/drawingml/2006/main";
        /// <summary>
        /// Namespace URI for strict documents. Every element-name constant at the end of the class
        /// is built by appending a slash and a local name to this string, so element names are
        /// always held in strict form, whatever the document's conformance.
        /// </summary>
        private const string NamespaceStrict = @"http://purl.oclc.org/ooxml/drawingml/main";

        #endregion // Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="DrawingMLMain"/> class.
        /// </summary>
        private DrawingMLMain()
        {
        }

        #endregion // Constructor

        #region Base class overrides

        #region GetNamespaceUri

        /// <summary>
        /// Returns the namespace URI.
        /// </summary>
        /// <param name="conformance">Indicates whether the strict or transitional namespace should be returned</param>
        public override string GetNamespaceUri(ST_ConformanceClass conformance)
        {
            // Maps the conformance class to one of the two URI constants; the transitional and
            // strict members map one-to-one.
            switch (conformance)
            {
                case ST_ConformanceClass.transitional:
                    return NamespaceTransitional;
                case ST_ConformanceClass.strict:
                    return NamespaceStrict;
                // Any other value trips a debug assertion; because Debug.Assert is compiled out of
                // non-DEBUG builds, release builds return the transitional URI without any signal
                // instead of throwing.
                default:
                    Debug.Assert(false, "Unknown ST_ConformanceClass!");
                    return NamespaceTransitional;
            }
        } 
        #endregion

        #region NamespacePrefix

        /// <summary>
        /// Returns the preferred prefix on the namespace used when serializing an object.
        /// </summary>
        /// <value>The preferred prefix or null if unused.</value>
        public override string NamespacePrefix
        {
            // Returns the constant "a" declared near the end of the class. Every element written
            // in this class also passes _NamespacePrefix to the writer, so the prefix reported
            // here and the one actually used cannot drift apart.
            get { return _NamespacePrefix; }
        }

        #endregion // NamespacePrefix

        #endregion // Base class overrides

        #region Type-specific Methods

        #region ReadCT_AngleElement

        /// <summary>
        /// Shared reader for elements whose single attribute is an angle in val; ReadHueOffElement
        /// uses it. The out value starts at zero degrees, so an element without val reads as a zero
        /// angle rather than failing.
        /// </summary>
        private static void ReadCT_AngleElement(XmlPartManagerBase partManager, string elementName, out ST_Angle valValue)
        {
            // Initialize the out parameters
            valValue = ST_Angle.FromDegrees(0.0f);


            // Attributes arrive in document order, but each case below only assigns its own
            // output, so their order has no effect on the result.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                // The name is converted to its strict qualified form first, because the case
                // labels compare against strict-form names; for these unprefixed attributes that
                // form must equal the bare local name held in the _Attribute constants.
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // val is the only attribute this type reads; any other attribute falls through
                    // the switch and is ignored without error.
                    case val_Attribute:
                        // ST_Angle.Parse turns the attribute text into an angle; whatever it does
                        // with malformed text propagates to the caller, since nothing here catches
                        // exceptions.
                        valValue = ST_Angle.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadCT_AngleElement

        #region WriteCT_AngleElement

        /// <summary>
        /// Counterpart of ReadCT_AngleElement. It starts the named element and always writes val,
        /// even for a zero angle, unlike WriteXfrmElement, which drops a zero rotation. No end tag
        /// is written, so any content and the closing of the element happen after this returns.
        /// </summary>
        private static void WriteCT_AngleElement(XmlPartManagerBase partManager, string elementName, ST_Angle valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString();
            // val is written unconditionally, using ST_Angle's own text form, which is the form
            // ST_Angle.Parse reads back.
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_AngleElement

        #region ReadCT_ColorElement

        /// <summary>
        /// Conditional("DEBUG") makes the compiler drop every call to this method from code
        /// compiled without the DEBUG symbol, so it cannot affect release behaviour; such a method
        /// must keep returning void.
        /// </summary>
        [Conditional("DEBUG")]
        private static void ReadCT_ColorElement(XmlPartManagerBase partManager, string elementName)
        {
            // The loop only resolves each attribute's strict name; no value is stored or returned.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadCT_ColorElement

        #region WriteCT_ColorElement

        /// <summary>
        /// Starts a bare element with no attributes. The theme color slots accent1 to accent6, dk1,
        /// dk2, lt1, lt2, hlink and folHlink all go through it, so any color content must be
        /// written after this returns.
        /// </summary>
        private static void WriteCT_ColorElement(XmlPartManagerBase partManager, string elementName)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);
        }
        #endregion // WriteCT_ColorElement

        #region ReadCT_FixedPercentageElement

        /// <summary>
        /// Shared reader for val-only elements of fixed-percentage type, used by alphaOff. The
        /// default-constructed value is what an element without val yields. Parsing is given the
        /// document's conformance class, and the writer formats with the same class, so within one
        /// document the text read and the text written follow the same rules.
        /// </summary>
        private static void ReadCT_FixedPercentageElement(XmlPartManagerBase partManager, string elementName, out ST_FixedPercentage valValue)
        {
            // Initialize the out parameters
            valValue = new ST_FixedPercentage();


            // Attributes other than val are ignored, so extension or unexpected attributes on this
            // element do not cause errors here.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // Conformance is read from the document manager on each val; only one val
                        // can appear, so it is fetched at most once in practice.
                        valValue = ST_FixedPercentage.Parse(attribute.Value, partManager.DocumentManager.Conformance);
                        break;
                }
            }
        }
        #endregion // ReadCT_FixedPercentageElement

        #region WriteCT_FixedPercentageElement

        /// <summary>
        /// Counterpart of the fixed-percentage reader: val is always written, formatted for the
        /// current document's conformance class, which is the same class the reader parses with.
        /// </summary>
        private static void WriteCT_FixedPercentageElement(XmlPartManagerBase partManager, string elementName, ST_FixedPercentage valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString(partManager.DocumentManager.Conformance);
            // No default-omission applies here; even a zero percentage is written, because the
            // reader's default is a default-constructed value rather than a value the writer
            // compares against.
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_FixedPercentageElement

        #region ReadCT_LineEndPropertiesElement

        /// <summary>
        /// Shared reader for headEnd and tailEnd. All three outputs start null rather than at a
        /// schema default, so callers can tell an absent type, w or len from one that was given
        /// explicitly; WriteCT_LineEndPropertiesElement writes back only the ones that hold a
        /// value.
        /// </summary>
        private static void ReadCT_LineEndPropertiesElement(XmlPartManagerBase partManager, string elementName, out ST_LineEndType? typeValue, out ST_LineEndWidth? wValue, out ST_LineEndLength? lenValue)
        {
            // Initialize the out parameters
            typeValue = null;
            wValue = null;
            lenValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                // Each enum attribute goes through ParseAttributeEnumValue with its own second
                // argument: none for type, sm for both w and len.
                switch (attributeName)
                {
                    case type_Attribute:
                        // Assigning the parse result to a nullable marks the attribute as present,
                        // even if the parsed value equals the second argument passed in.
                        typeValue = ParseAttributeEnumValue<ST_LineEndType>(attribute.Value, ST_LineEndType.none);
                        break;
                    case w_Attribute:
                        wValue = ParseAttributeEnumValue<ST_LineEndWidth>(attribute.Value, ST_LineEndWidth.sm);
                        break;
                    case len_Attribute:
                        lenValue = ParseAttributeEnumValue<ST_LineEndLength>(attribute.Value, ST_LineEndLength.sm);
                        break;
                }
            }
        }
        #endregion // ReadCT_LineEndPropertiesElement

        #region WriteCT_LineEndPropertiesElement

        /// <summary>
        /// Writes each of the three attributes only when its nullable has a value, mirroring the
        /// reader's null-for-absent convention; calling it with all three null yields an element
        /// with no attributes at all.
        /// </summary>
        private static void WriteCT_LineEndPropertiesElement(XmlPartManagerBase partManager, string elementName, ST_LineEndType? typeValue, ST_LineEndWidth? wValue, ST_LineEndLength? lenValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            if (typeValue.HasValue)
            {
                // GetEnumAttributeString converts the enum to attribute text; every enum-typed
                // attribute written in this class goes through it, just as every enum read goes
                // through ParseAttributeEnumValue.
                strVal = GetEnumAttributeString(typeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(type_Attribute, strVal);
            }

            // Width is checked independently of type, so a width can be written even when no
            // line-end type is given.
            if (wValue.HasValue)
            {
                strVal = GetEnumAttributeString(wValue.Value);
                partManager.XmlWriteManager.WriteAttribute(w_Attribute, strVal);
            }

            // Length follows the same rule: present only when the caller supplied a value.
            if (lenValue.HasValue)
            {
                strVal = GetEnumAttributeString(lenValue.Value);
                partManager.XmlWriteManager.WriteAttribute(len_Attribute, strVal);
            }
        }
        #endregion // WriteCT_LineEndPropertiesElement

        #region ReadCT_NonVisualDrawingPropsElement

        /// <summary>
        /// Reads an element
        /// </summary>
        /// <param name="partManager">The part manager</param>
        /// <param name="elementName">The name of the element</param>
        /// <param name="idValue">Receives the value of the id attribute, if any</param>
        /// <param name="nameValue">Receives the value of the name attribute, if any</param>
        /// <param name="descrValue">Receives the value of the descr attribute, if any</param>
        /// <param name="hiddenValue">Receives the value of the hidden attribute, if any</param>
        /// <param name="titleValue">Receives the value of the title attribute, if any</param>
        public static void ReadCT_NonVisualDrawingPropsElement(XmlPartManagerBase partManager, string elementName, out ST_DrawingElementId idValue, out string nameValue, out string descrValue, out bool hiddenValue, out string titleValue)
        {
            // Initialize the out parameters
            idValue = new ST_DrawingElementId();
            // name, descr and title start null, so a caller can tell a missing attribute from one
            // present with empty text.
            nameValue = null;
            descrValue = null;
            // hidden defaults to false, matching the writer, which emits hidden only when true; an
            // element without hidden therefore round-trips unchanged.
            hiddenValue = false;
            titleValue = null;

            // Five attribute names are recognized; anything else on the element is skipped.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case id_Attribute:
                        // ST_DrawingElementId.Parse converts the id text; if id is absent, the
                        // default-constructed id assigned above is returned.
                        idValue = ST_DrawingElementId.Parse(attribute.Value);
                        break;
                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;
                    case descr_Attribute:
                        descrValue = attribute.Value;
                        break;
                    case hidden_Attribute:
                        // ST_OnOff.ParseBool reads the on/off text; every boolean attribute in
                        // this class is read through this helper and written through
                        // ST_OnOff.ToString.
                        hiddenValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case title_Attribute:
                        titleValue = attribute.Value;
                        break;
                }
            }
        }
        #endregion // ReadCT_NonVisualDrawingPropsElement

        #region WriteCT_NonVisualDrawingPropsElement

        /// <summary>
        /// Writes an element
        /// </summary>
        /// <param name="partManager">The part manager</param>
        /// <param name="elementName">The name of the element</param>
        /// <param name="idValue">The value of the id attribute, if any</param>
        /// <param name="nameValue">The value of the name attribute, if any</param>
        /// <param name="descrValue">The value of the descr attribute, if any</param>
        /// <param name="hiddenValue">The value of the hidden attribute, if any</param>
        /// <param name="titleValue">The value of the title attribute, if any</param>
        public static void WriteCT_NonVisualDrawingPropsElement(XmlPartManagerBase partManager, string elementName, ST_DrawingElementId idValue, string nameValue, string descrValue, bool hiddenValue, string titleValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // id is always written, using the value's own ToString, even when it is the
            // default-constructed id the reader produces for a missing attribute.
            strVal = idValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(id_Attribute, strVal);

            // name is handed to WriteAttribute as given, null included; this method does not
            // filter empty or null names.
            strVal = nameValue;
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);

            // descr is passed through unfiltered as well, so whether a null descr appears in the
            // output is decided entirely by WriteAttribute.
            strVal = descrValue;
            partManager.XmlWriteManager.WriteAttribute(descr_Attribute, strVal);

            // hidden is written only when true; false is what the reader assumes when hidden is
            // absent, so leaving it out loses nothing.
            if (hiddenValue)
            {
                strVal = ST_OnOff.ToString(hiddenValue);
                partManager.XmlWriteManager.WriteAttribute(hidden_Attribute, strVal);
            }

            // title follows name and descr: passed through as given, with no null check here.
            strVal = titleValue;
            partManager.XmlWriteManager.WriteAttribute(title_Attribute, strVal);
        }
        #endregion // WriteCT_NonVisualDrawingPropsElement

        #region ReadCT_PercentageElement

        /// <summary>
        /// Shared reader for the red, green, blue, lum and sat families, including their Mod and
        /// Off variants, all of which carry one ST_Percentage in val. A missing val yields the
        /// default-constructed percentage.
        /// </summary>
        private static void ReadCT_PercentageElement(XmlPartManagerBase partManager, string elementName, out ST_Percentage valValue)
        {
            // Initialize the out parameters
            valValue = new ST_Percentage();


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // The document's conformance class is passed to Parse, the same class the
                        // writer uses to format, so the two stay consistent within a document.
                        valValue = ST_Percentage.Parse(attribute.Value, partManager.DocumentManager.Conformance);
                        break;
                }
            }
        }
        #endregion // ReadCT_PercentageElement

        #region WriteCT_PercentageElement

        /// <summary>
        /// Writes val unconditionally, formatted for the document's conformance; there is no
        /// omission of zero or default values for this type.
        /// </summary>
        private static void WriteCT_PercentageElement(XmlPartManagerBase partManager, string elementName, ST_Percentage valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString(partManager.DocumentManager.Conformance);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_PercentageElement

        #region ReadCT_Point2DElement

        /// <summary>
        /// Shared by off and chOff. x and y start as default-constructed coordinates, so a missing
        /// attribute reads as that default instead of raising an error.
        /// </summary>
        public static void ReadCT_Point2DElement(XmlPartManagerBase partManager, string elementName, out ST_Coordinate xValue, out ST_Coordinate yValue)
        {
            // Initialize the out parameters
            xValue = new ST_Coordinate();
            yValue = new ST_Coordinate();


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // x and y are parsed independently; an element with only one of them yields
                    // the default for the other.
                    case x_Attribute:
                        xValue = ST_Coordinate.Parse(attribute.Value);
                        break;
                    case y_Attribute:
                        // The same ST_Coordinate.Parse handles y, so both axes accept the same
                        // text forms.
                        yValue = ST_Coordinate.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadCT_Point2DElement

        #region WriteCT_Point2DElement

        /// <summary>
        /// Writes an element
        /// </summary>
        /// <param name="partManager">The part manager</param>
        /// <param name="elementName">The name of the element</param>
        /// <param name="xValue">The value of the x attribute</param>
        /// <param name="yValue">The value of the y attribute</param>
        public static void WriteCT_Point2DElement(XmlPartManagerBase partManager, string elementName, ST_Coordinate xValue, ST_Coordinate yValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // Both coordinates are written unconditionally; unlike the rectangle writer, there is
            // no skipping of zero or default values here.
            strVal = xValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(x_Attribute, strVal);

            // y is written after x, so the output attribute order is always x then y.
            strVal = yValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(y_Attribute, strVal);
        }
        #endregion // WriteCT_Point2DElement

        #region ReadCT_PositiveFixedAngleElement

        /// <summary>
        /// Shared reader for hue. The default is built from a zero-degree ST_Angle cast to
        /// ST_PositiveFixedAngle, so an element without val yields a zero angle.
        /// </summary>
        private static void ReadCT_PositiveFixedAngleElement(XmlPartManagerBase partManager, string elementName, out ST_PositiveFixedAngle valValue)
        {
            // Initialize the out parameters
            valValue = (ST_PositiveFixedAngle)ST_Angle.FromDegrees(0.0f);


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // ST_PositiveFixedAngle.Parse alone decides how the text maps to a value;
                        // nothing in this method clamps or range-checks it.
                        valValue = ST_PositiveFixedAngle.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadCT_PositiveFixedAngleElement

        #region WriteCT_PositiveFixedAngleElement

        /// <summary>
        /// Always writes val from the positive fixed angle's own ToString, which is the text form
        /// its Parse reads back.
        /// </summary>
        private static void WriteCT_PositiveFixedAngleElement(XmlPartManagerBase partManager, string elementName, ST_PositiveFixedAngle valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_PositiveFixedAngleElement

        #region ReadCT_PositiveFixedPercentageElement

        /// <summary>
        /// Shared reader for alpha, shade and tint, which each carry a single positive fixed
        /// percentage in val; absent val yields the default-constructed value.
        /// </summary>
        private static void ReadCT_PositiveFixedPercentageElement(XmlPartManagerBase partManager, string elementName, out ST_PositiveFixedPercentage valValue)
        {
            // Initialize the out parameters
            valValue = new ST_PositiveFixedPercentage();


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // Parse receives the document's conformance class, mirroring the
                        // formatting in WritePositiveFixedPercentage.
                        valValue = ST_PositiveFixedPercentage.Parse(attribute.Value, partManager.DocumentManager.Conformance);
                        break;
                }
            }
        }
        #endregion // ReadCT_PositiveFixedPercentageElement

        #region WriteCT_PositiveFixedPercentageElement

        /// <summary>
        /// Writes val unconditionally with conformance-aware formatting; a zero value is still
        /// written.
        /// </summary>
        private static void WriteCT_PositiveFixedPercentageElement(XmlPartManagerBase partManager, string elementName, ST_PositiveFixedPercentage valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString(partManager.DocumentManager.Conformance);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_PositiveFixedPercentageElement

        #region ReadCT_PositivePercentageElement

        /// <summary>
        /// Shared reader for alphaMod and hueMod; absent val yields the default-constructed
        /// ST_PositivePercentage.
        /// </summary>
        private static void ReadCT_PositivePercentageElement(XmlPartManagerBase partManager, string elementName, out ST_PositivePercentage valValue)
        {
            // Initialize the out parameters
            valValue = new ST_PositivePercentage();


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // As with the other percentage types, the conformance class decides how
                        // the text is parsed.
                        valValue = ST_PositivePercentage.Parse(attribute.Value, partManager.DocumentManager.Conformance);
                        break;
                }
            }
        }
        #endregion // ReadCT_PositivePercentageElement

        #region WriteCT_PositivePercentageElement

        /// <summary>
        /// Writes val unconditionally, formatted for the document's conformance class.
        /// </summary>
        private static void WriteCT_PositivePercentageElement(XmlPartManagerBase partManager, string elementName, ST_PositivePercentage valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString(partManager.DocumentManager.Conformance);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteCT_PositivePercentageElement

        #region ReadCT_PositiveSize2DElement

        /// <summary>
        /// Shared by ext and chExt. cx and cy start as default-constructed positive coordinates, so
        /// an element missing either one still returns a usable pair.
        /// </summary>
        public static void ReadCT_PositiveSize2DElement(XmlPartManagerBase partManager, string elementName, out ST_PositiveCoordinate cxValue, out ST_PositiveCoordinate cyValue)
        {
            // Initialize the out parameters
            cxValue = new ST_PositiveCoordinate();
            cyValue = new ST_PositiveCoordinate();


            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // cx is the horizontal extent; it is parsed on its own, so a malformed cx
                    // throws before cy is looked at only if cx comes first in document order.
                    case cx_Attribute:
                        cxValue = ST_PositiveCoordinate.Parse(attribute.Value);
                        break;
                    case cy_Attribute:
                        cyValue = ST_PositiveCoordinate.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadCT_PositiveSize2DElement

        #region WriteCT_PositiveSize2DElement

        /// <summary>
        /// Writes an element
        /// </summary>
        /// <param name="partManager">The part manager</param>
        /// <param name="elementName">The name of the element</param>
        /// <param name="cxValue">The value of the cx attribute</param>
        /// <param name="cyValue">The value of the cy attribute</param>
        public static void WriteCT_PositiveSize2DElement(XmlPartManagerBase partManager, string elementName, ST_PositiveCoordinate cxValue, ST_PositiveCoordinate cyValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // cx and cy are both always written, so an extent element in the output carries both
            // attributes even if the input lacked one.
            strVal = cxValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(cx_Attribute, strVal);

            strVal = cyValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(cy_Attribute, strVal);
        }
        #endregion // WriteCT_PositiveSize2DElement

        #region ReadCT_RelativeRectElement

        /// <summary>
        /// Shared by fillRect and srcRect. All four sides start at zero percent, which matches the
        /// writer, which omits any side equal to zero; an element with no attributes therefore
        /// reads as an all-zero rectangle.
        /// </summary>
        private static void ReadCT_RelativeRectElement(XmlPartManagerBase partManager, string elementName, out ST_Percentage lValue, out ST_Percentage tValue, out ST_Percentage rValue, out ST_Percentage bValue)
        {
            // Initialize the out parameters
            lValue = (ST_Percentage)0d;
            tValue = (ST_Percentage)0d;
            rValue = (ST_Percentage)0d;
            bValue = (ST_Percentage)0d;

            // We will need the conformance multiple times so this is slightly more efficient.
            ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;

            // l, t, r and b are matched independently, so any subset may be present.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // Each side is parsed with the conformance read once above, rather than
                    // fetching it from the document manager per attribute.
                    case l_Attribute:
                        lValue = ST_Percentage.Parse(attribute.Value, conformance);
                        break;
                    case t_Attribute:
                        tValue = ST_Percentage.Parse(attribute.Value, conformance);
                        break;
                    case r_Attribute:
                        rValue = ST_Percentage.Parse(attribute.Value, conformance);
                        break;
                    case b_Attribute:
                        bValue = ST_Percentage.Parse(attribute.Value, conformance);
                        break;
                }
            }
        }
        #endregion // ReadCT_RelativeRectElement

        #region WriteCT_RelativeRectElement

        /// <summary>
        /// Counterpart of the rectangle reader: starts the element and writes only the sides that
        /// differ from zero percent.
        /// </summary>
        private static void WriteCT_RelativeRectElement(XmlPartManagerBase partManager, string elementName, ST_Percentage lValue, ST_Percentage tValue, ST_Percentage rValue, ST_Percentage bValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // Conformance is read once and reused for all four sides.
            ST_ConformanceClass conformance = partManager.DocumentManager.Conformance;


            // Each side is compared with zero percent and skipped when equal. Example: l = 25%, t
            // = r = b = 0 writes only l; the reader restores the other three as zero, so the
            // rectangle round-trips exactly.
            if (lValue != (ST_Percentage)0d)
            {
                strVal = lValue.ToString(conformance);
                partManager.XmlWriteManager.WriteAttribute(l_Attribute, strVal);
            }

            // t follows the same rule as l: written only when non-zero.
            if (tValue != (ST_Percentage)0d)
            {
                strVal = tValue.ToString(conformance);
                partManager.XmlWriteManager.WriteAttribute(t_Attribute, strVal);
            }

            // r is omitted when zero, for the same reason.
            if (rValue != (ST_Percentage)0d)
            {
                strVal = rValue.ToString(conformance);
                partManager.XmlWriteManager.WriteAttribute(r_Attribute, strVal);
            }

            // b is omitted when zero; a rectangle of all zeros produces an element with no
            // attributes.
            if (bValue != (ST_Percentage)0d)
            {
                strVal = bValue.ToString(conformance);
                partManager.XmlWriteManager.WriteAttribute(b_Attribute, strVal);
            }
        }
        #endregion // WriteCT_RelativeRectElement

        #region ReadCT_StyleMatrixReferenceElement

        /// <summary>
        /// Shared by fillRef, lnRef and effectRef. idx is parsed with uint.Parse under the
        /// invariant culture, so non-numeric text throws FormatException and negative or too-large
        /// text throws OverflowException instead of being defaulted; an absent idx reads as 0.
        /// </summary>
        public static void ReadCT_StyleMatrixReferenceElement(XmlPartManagerBase partManager, string elementName, out uint idxValue)
        {
            // Initialize the out parameters
            idxValue = 0;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case idx_Attribute:
                        // The invariant culture makes the parse independent of the machine's
                        // regional settings.
                        idxValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        #endregion // ReadCT_StyleMatrixReferenceElement

        #region WriteCT_StyleMatrixReferenceElement

        /// <summary>
        /// Writes an element
        /// </summary>
        /// <param name="partManager">The part manager</param>
        /// <param name="elementName">The name of the element</param>
        /// <param name="idxValue">The value of the idx attribute</param>
        public static void WriteCT_StyleMatrixReferenceElement(XmlPartManagerBase partManager, string elementName, uint idxValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal = idxValue.ToString(CultureInfo.InvariantCulture);
            // idx is always written, even when 0, formatted with the invariant culture to match
            // how the reader parses it.
            partManager.XmlWriteManager.WriteAttribute(idx_Attribute, strVal);
        }
        #endregion // WriteCT_StyleMatrixReferenceElement

        #region ReadCT_TextFontElement

        /// <summary>
        /// Shared by latin, ea and cs. typeface, panose and pitchFamily stay null when absent.
        /// charset also starts null and, when resolve is true, is filled with
        /// Default_CT_TextFont_CharsetValue after the loop; with resolve false the caller sees null
        /// and can tell a missing charset from an explicit 1. Example: an element carrying only
        /// typeface gives charset 1 when resolving, null otherwise.
        /// </summary>
        public static void ReadCT_TextFontElement(XmlPartManagerBase partManager, string elementName, out string typefaceValue, out ST_Panose panoseValue, out sbyte? pitchFamilyValue, out sbyte? charsetValue, bool resolve = true)
        {
            // Initialize the out parameters
            typefaceValue = null;
            // panose is a reference type here, so null marks it as absent; the writer checks for
            // null before writing it.
            panoseValue = null;
            pitchFamilyValue = null;
            charsetValue = null;
            sbyte defaultCharsetValue = Default_CT_TextFont_CharsetValue; // 1

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case typeface_Attribute:
                        typefaceValue = attribute.Value;
                        break;
                    case panose_Attribute:
                        // ST_Panose.Parse converts the panose text; an absent panose stays null,
                        // which makes the writer skip it.
                        panoseValue = ST_Panose.Parse(attribute.Value);
                        break;
                    // pitchFamily and charset both go through sbyte.Parse with the invariant
                    // culture, so values outside -128 to 127 throw OverflowException and
                    // non-numeric text throws FormatException.
                    case pitchFamily_Attribute:
                        // This value should be a simple type but for some reason it is declared to have a default 
                        // so it needs special handling.
                        pitchFamilyValue = sbyte.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case charset_Attribute:
                        // This value should be a simple type but for some reason it is declared to have a default 
                        // so it needs special handling.
                        charsetValue = sbyte.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }

            // When resolving, a missing charset takes its default value
            if (resolve)
            {
                // Only a missing charset is filled; an explicit charset, including one equal to 1,
                // is kept exactly as read.
                if (!charsetValue.HasValue)
                    charsetValue = defaultCharsetValue;
            }
        }
        #endregion // ReadCT_TextFontElement

        #region WriteCT_TextFontElement

        /// <summary>
        /// Takes charset as a plain sbyte, so a value is always supplied; 1 counts as the default
        /// and is left out, mirroring the reader's resolution. Example: charset 1 writes no charset
        /// attribute, charset 0 writes charset="0", and reading either back with resolution returns
        /// the same number.
        /// </summary>
        private static void WriteCT_TextFontElement(XmlPartManagerBase partManager, string elementName, string typefaceValue, ST_Panose panoseValue, sbyte? pitchFamilyValue, sbyte charsetValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(elementName, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // A null typeface becomes an empty string, so WriteAttribute always receives a
            // non-null string for this attribute.
            strVal = typefaceValue ?? string.Empty;
            partManager.XmlWriteManager.WriteAttribute(typeface_Attribute, strVal);

            // panose is skipped when null, matching the reader's null for an absent panose.
            if (panoseValue != null)
            {
                strVal = panoseValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(panose_Attribute, strVal);
            }

            // pitchFamily is written only when the caller supplied one, formatted with the
            // invariant culture as the reader parses it.
            if (pitchFamilyValue.HasValue)
            {
                strVal = pitchFamilyValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(pitchFamily_Attribute, strVal);
            }

            // The comparison is against the same constant the reader fills in, so reading with
            // resolution and then writing never adds a charset that was not in the source.
            if (charsetValue != Default_CT_TextFont_CharsetValue) // 1
            {
                strVal = charsetValue.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(charset_Attribute, strVal);
            }
        }
        #endregion // WriteCT_TextFontElement

        #region ReadAccent1Element

        /// <summary>
        /// Like the other theme color-slot readers, this one is debug-only and has an empty body;
        /// with Conditional("DEBUG") every call to it vanishes from builds compiled without DEBUG.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent1Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent1Element

        #region WriteAccent1Element

        /// <summary>
        /// Writes the accent1 start element through the shared color writer; any color inside it is
        /// written after this call.
        /// </summary>
        public static void WriteAccent1Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent1);
        }

        #endregion // WriteAccent1Element

        #region ReadAccent2Element

        /// <summary>
        /// Empty debug-only reader for accent2; calls compile away outside DEBUG builds.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent2Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent2Element

        #region WriteAccent2Element

        /// <summary>
        /// accent2 start element through the shared color writer, with no attributes.
        /// </summary>
        public static void WriteAccent2Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent2);
        }

        #endregion // WriteAccent2Element

        #region ReadAccent3Element

        /// <summary>
        /// Empty debug-only reader for accent3.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent3Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent3Element

        #region WriteAccent3Element

        /// <summary>
        /// accent3 start element with no attributes; the element is left open.
        /// </summary>
        public static void WriteAccent3Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent3);
        }

        #endregion // WriteAccent3Element

        #region ReadAccent4Element

        /// <summary>
        /// Empty debug-only reader for accent4.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent4Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent4Element

        #region WriteAccent4Element

        /// <summary>
        /// accent4 start element through the shared color writer.
        /// </summary>
        public static void WriteAccent4Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent4);
        }

        #endregion // WriteAccent4Element

        #region ReadAccent5Element

        /// <summary>
        /// Empty debug-only reader for accent5.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent5Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent5Element

        #region WriteAccent5Element

        /// <summary>
        /// accent5 start element, attribute-free like the other color slots.
        /// </summary>
        public static void WriteAccent5Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent5);
        }

        #endregion // WriteAccent5Element

        #region ReadAccent6Element

        /// <summary>
        /// Empty debug-only reader for accent6, the last of the accent slots handled here.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAccent6Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadAccent6Element

        #region WriteAccent6Element

        /// <summary>
        /// accent6 start element through the shared color writer.
        /// </summary>
        public static void WriteAccent6Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, accent6);
        }

        #endregion // WriteAccent6Element

        #region ReadAlphaElement

        /// <summary>
        /// alpha holds one positive fixed percentage in val; the shared reader yields the
        /// default-constructed value when val is absent.
        /// </summary>
        public static void ReadAlphaElement(XmlPartManagerBase partManager, out ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveFixedPercentageElement(partManager, alpha, out valValue);
            return;
        }

        #endregion // ReadAlphaElement

        #region WriteAlphaElement

        /// <summary>
        /// Writes alpha with val always present, formatted for the document's conformance.
        /// </summary>
        public static void WriteAlphaElement(XmlPartManagerBase partManager, ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveFixedPercentageElement(partManager, alpha, valValue);
            return;
        }

        #endregion // WriteAlphaElement

        #region ReadAlphaModElement

        /// <summary>
        /// alphaMod uses the positive-percentage reader, a different value type from alpha's fixed
        /// percentage.
        /// </summary>
        public static void ReadAlphaModElement(XmlPartManagerBase partManager, out ST_PositivePercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositivePercentageElement(partManager, alphaMod, out valValue);
            return;
        }

        #endregion // ReadAlphaModElement

        #region WriteAlphaModElement

        /// <summary>
        /// Writes alphaMod with val always present.
        /// </summary>
        public static void WriteAlphaModElement(XmlPartManagerBase partManager, ST_PositivePercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositivePercentageElement(partManager, alphaMod, valValue);
            return;
        }

        #endregion // WriteAlphaModElement

        #region ReadAlphaOffElement

        /// <summary>
        /// alphaOff uses the fixed-percentage reader, distinct from both alpha and alphaMod.
        /// </summary>
        public static void ReadAlphaOffElement(XmlPartManagerBase partManager, out ST_FixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_FixedPercentageElement(partManager, alphaOff, out valValue);
            return;
        }

        #endregion // ReadAlphaOffElement

        #region WriteAlphaOffElement

        /// <summary>
        /// Writes alphaOff with val always present, conformance-formatted.
        /// </summary>
        public static void WriteAlphaOffElement(XmlPartManagerBase partManager, ST_FixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_FixedPercentageElement(partManager, alphaOff, valValue);
            return;
        }

        #endregion // WriteAlphaOffElement

        #region ReadAvLstElement

        /// <summary>
        /// Debug-only; it resolves the names of any avLst attributes but keeps nothing.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadAvLstElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadAvLstElement

        #region WriteAvLstElement

        /// <summary>
        /// Starts avLst with no attributes; any entries inside it are written after this returns.
        /// </summary>
        public static void WriteAvLstElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(avLst, _NamespacePrefix);
        }

        #endregion // WriteAvLstElement

        #region ReadBlipElement

        /// <summary>
        /// Reads the relationship ids for an embedded and a linked image plus cstate. embed and
        /// link stay null when absent. cstate stays null unless resolve is true, in which case a
        /// missing cstate becomes none, the same value the writer omits, so reading and re-writing
        /// adds no cstate.
        /// </summary>
        public static void ReadBlipElement(XmlPartManagerBase partManager, out string embedValue, out string linkValue, out ST_BlipCompression? cstateValue, bool resolve = true)
        {
            // Initialize the out parameters
            embedValue = null;
            linkValue = null;
            cstateValue = null;
            // Default applied after the loop, and only when resolve is true.
            ST_BlipCompression cstateValueDefault = ST_BlipCompression.none;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // Matched against the full strict relationships-namespace name rather than a
                    // constant of this class, because the attribute belongs to a different
                    // namespace; the name is compared only after being normalized to strict form.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/embed":
                        embedValue = attribute.Value;
                        break;
                    // link is matched the same way as embed and is kept as raw text; no lookup of
                    // the relationship happens here.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/link":
                        linkValue = attribute.Value;
                        break;
                    case cstate_Attribute:
                        // cstate is enum-parsed with none as the second argument; a present cstate
                        // is stored even if it equals none.
                        cstateValue = ParseAttributeEnumValue<ST_BlipCompression>(attribute.Value, ST_BlipCompression.none);
                        break;
                }
            }

            if (resolve)
            {
                // Only a missing cstate is replaced; an explicit value is never overwritten.
                if (!cstateValue.HasValue)
                    cstateValue = cstateValueDefault;
            }
        }

        #endregion // ReadBlipElement

        #region WriteBlipElement

        /// <summary>
        /// embed and link are always handed to WriteAttribute, even when null; cstate is written
        /// only when set and not none, so null and none produce identical output, and the reader
        /// with resolve true turns either back into none.
        /// </summary>
        public static void WriteBlipElement(XmlPartManagerBase partManager, string embedValue, string linkValue, ST_BlipCompression? cstateValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(blip, _NamespacePrefix);



            // Write the attributes
            string strVal = embedValue;
            // The attribute name is the full strict relationships-namespace name; mapping it to a
            // prefix is left to XmlWriteManager.
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/embed", strVal);

            strVal = linkValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/link", strVal);

            if (cstateValue.HasValue)
            {
                // none is treated as the default and suppressed, matching the value the reader
                // supplies for a missing cstate.
                if (cstateValue.Value != ST_BlipCompression.none)
                {
                    strVal = GetEnumAttributeString(cstateValue.Value);
                    partManager.XmlWriteManager.WriteAttribute(cstate_Attribute, strVal);
                }
            }
        }

        #endregion // WriteBlipElement

        #region ReadBlipFillElement

        /// <summary>
        /// dpi and rotWithShape are both nullable and stay null when absent. dpi goes through
        /// uint.Parse with the invariant culture, so negative or non-numeric text throws rather
        /// than defaulting.
        /// </summary>
        public static void ReadBlipFillElement(XmlPartManagerBase partManager, out uint? dpiValue, out bool? rotWithShapeValue)
        {
            // Initialize the out parameters
            dpiValue = null;
            rotWithShapeValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case dpi_Attribute:
                        dpiValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case rotWithShape_Attribute:
                        // rotWithShape is an on/off value, read with ST_OnOff.ParseBool.
                        rotWithShapeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadBlipFillElement

        #region WriteBlipFillElement

        /// <summary>
        /// Both attributes are optional and default to null, so calling with only the part manager
        /// writes a bare blipFill with no attributes.
        /// </summary>
        public static void WriteBlipFillElement(XmlPartManagerBase partManager, uint? dpiValue = null, bool? rotWithShapeValue = null)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(blipFill, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // dpi is written only when given, formatted with the invariant culture.
            if (dpiValue.HasValue)
            {
                strVal = dpiValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(dpi_Attribute, strVal);
            }

            // rotWithShape is written whenever it has a value, false included, because the reader
            // keeps null and false apart.
            if (rotWithShapeValue.HasValue)
            {
                strVal = ST_OnOff.ToString(rotWithShapeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(rotWithShape_Attribute, strVal);
            }
        }

        #endregion // WriteBlipFillElement

        #region ReadBlueElement

        /// <summary>
        /// blue carries one ST_Percentage in val; the shared reader returns the default-constructed
        /// value when val is missing.
        /// </summary>
        public static void ReadBlueElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, blue, out valValue);
            return;
        }

        #endregion // ReadBlueElement

        #region WriteBlueElement

        /// <summary>
        /// Writes blue with val always present, formatted for the document's conformance.
        /// </summary>
        public static void WriteBlueElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, blue, valValue);
            return;
        }

        #endregion // WriteBlueElement

        #region ReadBlueModElement

        /// <summary>
        /// blueMod uses the same percentage reader as blue; only the element name differs.
        /// </summary>
        public static void ReadBlueModElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, blueMod, out valValue);
            return;
        }

        #endregion // ReadBlueModElement

        #region WriteBlueModElement

        /// <summary>
        /// Writes blueMod; val is never omitted.
        /// </summary>
        public static void WriteBlueModElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, blueMod, valValue);
            return;
        }

        #endregion // WriteBlueModElement

        #region ReadBlueOffElement

        /// <summary>
        /// blueOff shares the percentage reader with blue and blueMod.
        /// </summary>
        public static void ReadBlueOffElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, blueOff, out valValue);
            return;
        }

        #endregion // ReadBlueOffElement

        #region WriteBlueOffElement

        /// <summary>
        /// Writes blueOff with val always present.
        /// </summary>
        public static void WriteBlueOffElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, blueOff, valValue);
            return;
        }

        #endregion // WriteBlueOffElement

        #region ReadBodyPrElement

        /// <summary>
        /// Reads the text-body properties. Every output except upright is nullable and stays null
        /// when its attribute is absent, so callers can tell unspecified from explicitly given
        /// values; upright is a plain bool starting at false, and the writer emits it only when
        /// true.
        /// </summary>
        public static void ReadBodyPrElement(XmlPartManagerBase partManager, out int? rotValue, out bool? spcFirstLastParaValue, out ST_TextVertOverflowType? vertOverflowValue, out ST_TextHorzOverflowType? horzOverflowValue, out ST_TextVerticalType? vertValue, out ST_TextWrappingType? wrapValue, out ST_Coordinate32? lInsValue, out ST_Coordinate32? tInsValue, out ST_Coordinate32? rInsValue, out ST_Coordinate32? bInsValue, out int? numColValue, out int? spcColValue, out bool? rtlColValue, out bool? fromWordArtValue, out ST_TextAnchoringType? anchorValue, out bool? anchorCtrValue, out bool? forceAAValue, out bool uprightValue, out bool? compatLnSpcValue)
        {
            // Initialize the out parameters
            rotValue = null;
            spcFirstLastParaValue = null;
            vertOverflowValue = null;
            horzOverflowValue = null;
            vertValue = null;
            wrapValue = null;
            lInsValue = null;
            tInsValue = null;
            rInsValue = null;
            bInsValue = null;
            numColValue = null;
            spcColValue = null;
            rtlColValue = null;
            fromWordArtValue = null;
            anchorValue = null;
            anchorCtrValue = null;
            forceAAValue = null;
            // upright is the one non-nullable output, so an absent upright and upright="false"
            // look the same to the caller.
            uprightValue = false;
            compatLnSpcValue = null;

            // Nineteen attribute names are recognized; any other attribute on bodyPr is skipped.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case rot_Attribute:
                        // rot, numCol and spcCol use int.Parse with the invariant culture, so text
                        // that is not a whole number in range throws FormatException or
                        // OverflowException.
                        rotValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case spcFirstLastPara_Attribute:
                        spcFirstLastParaValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case vertOverflow_Attribute:
                        // Each enum attribute passes its own second argument to
                        // ParseAttributeEnumValue: overflow for both overflow types, horz for
                        // vert, none for wrap, t for anchor.
                        vertOverflowValue = ParseAttributeEnumValue<ST_TextVertOverflowType>(attribute.Value, ST_TextVertOverflowType.overflow);
                        break;
                    case horzOverflow_Attribute:
                        horzOverflowValue = ParseAttributeEnumValue<ST_TextHorzOverflowType>(attribute.Value, ST_TextHorzOverflowType.overflow);
                        break;
                    case vert_Attribute:
                        vertValue = ParseAttributeEnumValue<ST_TextVerticalType>(attribute.Value, ST_TextVerticalType.horz);
                        break;
                    case wrap_Attribute:
                        wrapValue = ParseAttributeEnumValue<ST_TextWrappingType>(attribute.Value, ST_TextWrappingType.none);
                        break;
                    case lIns_Attribute:
                        // The four insets share ST_Coordinate32.Parse, so they accept the same
                        // text forms.
                        lInsValue = ST_Coordinate32.Parse(attribute.Value);
                        break;
                    case tIns_Attribute:
                        tInsValue = ST_Coordinate32.Parse(attribute.Value);
                        break;
                    case rIns_Attribute:
                        rInsValue = ST_Coordinate32.Parse(attribute.Value);
                        break;
                    case bIns_Attribute:
                        bInsValue = ST_Coordinate32.Parse(attribute.Value);
                        break;
                    case numCol_Attribute:
                        // numCol is an int; no range check is made here, so zero or negative
                        // counts are returned as parsed.
                        numColValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case spcCol_Attribute:
                        spcColValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case rtlCol_Attribute:
                        rtlColValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case fromWordArt_Attribute:
                        fromWordArtValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case anchor_Attribute:
                        anchorValue = ParseAttributeEnumValue<ST_TextAnchoringType>(attribute.Value, ST_TextAnchoringType.t);
                        break;
                    case anchorCtr_Attribute:
                        anchorCtrValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case forceAA_Attribute:
                        forceAAValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case upright_Attribute:
                        // upright is parsed like the other on/off values, but lands in a
                        // non-nullable bool.
                        uprightValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case compatLnSpc_Attribute:
                        compatLnSpcValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadBodyPrElement

        #region WriteBodyPrElement

        /// <summary>
        /// All attributes are optional; each appears only when given, so calling with just the part
        /// manager writes a bare bodyPr. The output attribute order follows the order of the if
        /// blocks below, not the order of the source document.
        /// </summary>
        public static void WriteBodyPrElement(XmlPartManagerBase partManager, int? rotValue = null, bool? spcFirstLastParaValue = null, ST_TextVertOverflowType? vertOverflowValue = null, ST_TextHorzOverflowType? horzOverflowValue = null, ST_TextVerticalType? vertValue = null, ST_TextWrappingType? wrapValue = null, ST_Coordinate32? lInsValue = null, ST_Coordinate32? tInsValue = null, ST_Coordinate32? rInsValue = null, ST_Coordinate32? bInsValue = null, int? numColValue = null, int? spcColValue = null, bool? rtlColValue = null, bool? fromWordArtValue = null, ST_TextAnchoringType? anchorValue = null, bool? anchorCtrValue = null, bool? forceAAValue = null, bool uprightValue = false, bool? compatLnSpcValue = null)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(bodyPr, _NamespacePrefix);



            // Write the attributes
            string strVal;

            if (rotValue.HasValue)
            {
                // rot is formatted with the invariant culture, matching the reader's int.Parse.
                strVal = rotValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(rot_Attribute, strVal);
            }

            if (spcFirstLastParaValue.HasValue)
            {
                // The nullable booleans are written for both true and false whenever they have a
                // value, unlike upright.
                strVal = ST_OnOff.ToString(spcFirstLastParaValue.Value);
                partManager.XmlWriteManager.WriteAttribute(spcFirstLastPara_Attribute, strVal);
            }

            if (vertOverflowValue.HasValue)
            {
                // GetEnumAttributeString gives the attribute text for the enum; the same helper is
                // used for every enum attribute of bodyPr.
                strVal = GetEnumAttributeString(vertOverflowValue.Value);
                partManager.XmlWriteManager.WriteAttribute(vertOverflow_Attribute, strVal);
            }

            if (horzOverflowValue.HasValue)
            {
                strVal = GetEnumAttributeString(horzOverflowValue.Value);
                partManager.XmlWriteManager.WriteAttribute(horzOverflow_Attribute, strVal);
            }

            if (vertValue.HasValue)
            {
                strVal = GetEnumAttributeString(vertValue.Value);
                partManager.XmlWriteManager.WriteAttribute(vert_Attribute, strVal);
            }

            if (wrapValue.HasValue)
            {
                strVal = GetEnumAttributeString(wrapValue.Value);
                partManager.XmlWriteManager.WriteAttribute(wrap_Attribute, strVal);
            }

            if (lInsValue.HasValue)
            {
                // Insets use ST_Coordinate32's own ToString, the form its Parse reads back.
                strVal = lInsValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(lIns_Attribute, strVal);
            }

            if (tInsValue.HasValue)
            {
                strVal = tInsValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(tIns_Attribute, strVal);
            }

            if (rInsValue.HasValue)
            {
                strVal = rInsValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(rIns_Attribute, strVal);
            }

            if (bInsValue.HasValue)
            {
                strVal = bInsValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(bIns_Attribute, strVal);
            }

            if (numColValue.HasValue)
            {
                // numCol and spcCol are formatted with the invariant culture, matching how they
                // are parsed.
                strVal = numColValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(numCol_Attribute, strVal);
            }

            if (spcColValue.HasValue)
            {
                strVal = spcColValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(spcCol_Attribute, strVal);
            }

            if (rtlColValue.HasValue)
            {
                strVal = ST_OnOff.ToString(rtlColValue.Value);
                partManager.XmlWriteManager.WriteAttribute(rtlCol_Attribute, strVal);
            }

            if (fromWordArtValue.HasValue)
            {
                strVal = ST_OnOff.ToString(fromWordArtValue.Value);
                partManager.XmlWriteManager.WriteAttribute(fromWordArt_Attribute, strVal);
            }

            if (anchorValue.HasValue)
            {
                strVal = GetEnumAttributeString(anchorValue.Value);
                partManager.XmlWriteManager.WriteAttribute(anchor_Attribute, strVal);
            }

            if (anchorCtrValue.HasValue)
            {
                strVal = ST_OnOff.ToString(anchorCtrValue.Value);
                partManager.XmlWriteManager.WriteAttribute(anchorCtr_Attribute, strVal);
            }

            if (forceAAValue.HasValue)
            {
                strVal = ST_OnOff.ToString(forceAAValue.Value);
                partManager.XmlWriteManager.WriteAttribute(forceAA_Attribute, strVal);
            }

            // upright differs from the rest: a non-nullable bool written only when true, so false
            // is never written and reads back as the reader's default false anyway.
            if (uprightValue)
            {
                strVal = ST_OnOff.ToString(uprightValue);
                partManager.XmlWriteManager.WriteAttribute(upright_Attribute, strVal);
            }

            // compatLnSpc is the last attribute written, so it always ends up last among those
            // present.
            if (compatLnSpcValue.HasValue)
            {
                strVal = ST_OnOff.ToString(compatLnSpcValue.Value);
                partManager.XmlWriteManager.WriteAttribute(compatLnSpc_Attribute, strVal);
            }
        }
        #endregion // WriteBodyPrElement

        #region ReadChExtElement

        /// <summary>
        /// chExt is a positive size, read through the same helper as ext; missing cx or cy yields
        /// the default-constructed coordinate.
        /// </summary>
        public static void ReadChExtElement(XmlPartManagerBase partManager, out ST_PositiveCoordinate cxValue, out ST_PositiveCoordinate cyValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveSize2DElement(partManager, chExt, out cxValue, out cyValue);
            return;
        }

        #endregion // ReadChExtElement

        #region WriteChExtElement

        /// <summary>
        /// Writes chExt with both cx and cy always present.
        /// </summary>
        public static void WriteChExtElement(XmlPartManagerBase partManager, ST_PositiveCoordinate cxValue, ST_PositiveCoordinate cyValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveSize2DElement(partManager, chExt, cxValue, cyValue);
            return;
        }

        #endregion // WriteChExtElement

        #region ReadChOffElement

        /// <summary>
        /// chOff is a point, read through the same helper as off; missing x or y yields the
        /// default-constructed coordinate.
        /// </summary>
        public static void ReadChOffElement(XmlPartManagerBase partManager, out ST_Coordinate xValue, out ST_Coordinate yValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_Point2DElement(partManager, chOff, out xValue, out yValue);
            return;
        }

        #endregion // ReadChOffElement

        #region WriteChOffElement

        /// <summary>
        /// Writes chOff with both x and y always present.
        /// </summary>
        public static void WriteChOffElement(XmlPartManagerBase partManager, ST_Coordinate xValue, ST_Coordinate yValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_Point2DElement(partManager, chOff, xValue, yValue);
            return;
        }

        #endregion // WriteChOffElement

        #region ReadClrSchemeElement

        /// <summary>
        /// name stays null when absent, so a caller can tell a nameless clrScheme from one with an
        /// empty name.
        /// </summary>
        public static void ReadClrSchemeElement(XmlPartManagerBase partManager, out string nameValue)
        {
            // Initialize the out parameters
            nameValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadClrSchemeElement

        #region WriteClrSchemeElement

        /// <summary>
        /// name is passed to WriteAttribute unfiltered; a null name reaches the writer as null.
        /// </summary>
        public static void WriteClrSchemeElement(XmlPartManagerBase partManager, string nameValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(clrScheme, _NamespacePrefix);



            // Write the attributes
            string strVal = nameValue;
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);
        }

        #endregion // WriteClrSchemeElement

        #region ReadCompElement

        /// <summary>
        /// Debug-only; resolves comp's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadCompElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadCompElement

        #region WriteCompElement

        /// <summary>
        /// Starts comp with no attributes.
        /// </summary>
        public static void WriteCompElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(comp, _NamespacePrefix);
        }

        #endregion // WriteCompElement

        #region ReadCsElement

        /// <summary>
        /// Reads cs through the shared text-font reader. Resolution is fixed on inside, so the
        /// returned charset is never null: a cs element without charset comes back with charset 1.
        /// </summary>
        public static void ReadCsElement(XmlPartManagerBase partManager, out string typefaceValue, out ST_Panose panoseValue, out sbyte? pitchFamilyValue, out sbyte? charsetValue, bool resolve = true)
        {
            // Declared const so the argument passed to the shared reader is always true.
            const bool resolveCharsetValue = true;
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_TextFontElement(partManager, cs, out typefaceValue, out panoseValue, out pitchFamilyValue, out charsetValue, resolveCharsetValue);
            return;
        }

        #endregion // ReadCsElement

        #region WriteCsElement

        /// <summary>
        /// charset defaults to Default_CT_TextFont_CharsetValue, the value the shared writer omits,
        /// so calls that leave it out produce no charset attribute; panose and pitchFamily default
        /// to null and are likewise omitted.
        /// </summary>
        public static void WriteCsElement(XmlPartManagerBase partManager, string typefaceValue, ST_Panose panoseValue = null, sbyte? pitchFamilyValue = null, sbyte charsetValue = Default_CT_TextFont_CharsetValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_TextFontElement(partManager, cs, typefaceValue, panoseValue, pitchFamilyValue, charsetValue);
            return;
        }

        #endregion // WriteCsElement

        #region ReadCustClrElement

        /// <summary>
        /// name starts as an empty string rather than null, matching WriteCustClrElement, which
        /// leaves the attribute out when the name is empty; a nameless custClr therefore reads back
        /// as an empty name.
        /// </summary>
        public static void ReadCustClrElement(XmlPartManagerBase partManager, out string nameValue)
        {
            // Initialize the out parameters
            nameValue = string.Empty;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case name_Attribute:
                        // A present name, even an empty one, replaces the initial value.
                        nameValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadCustClrElement

        #region WriteCustClrElement

        /// <summary>
        /// name defaults to the empty string and is written only when it differs from it, the
        /// reverse of the reader's default.
        /// </summary>
        public static void WriteCustClrElement(XmlPartManagerBase partManager, string nameValue = "")
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(custClr, _NamespacePrefix);



            // Write the attributes
            if (nameValue != "")
            {
                // Reached for any value other than the empty string; the comparison is by string
                // value, so a distinct empty-string instance is still treated as empty.
                string strVal = nameValue;
                partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);
            }
        }

        #endregion // WriteCustClrElement

        #region ReadCustClrLstElement

        /// <summary>
        /// Debug-only; resolves custClrLst's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadCustClrLstElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadCustClrLstElement

        #region WriteCustClrLstElement

        /// <summary>
        /// Starts custClrLst with no attributes; its custClr children follow.
        /// </summary>
        public static void WriteCustClrLstElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(custClrLst, _NamespacePrefix);
        }

        #endregion // WriteCustClrLstElement

        #region ReadDk1Element

        /// <summary>
        /// Empty debug-only reader for the dk1 color slot.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadDk1Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadDk1Element

        #region WriteDk1Element

        /// <summary>
        /// dk1 start element through the shared color writer, with no attributes.
        /// </summary>
        public static void WriteDk1Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, dk1);
        }

        #endregion // WriteDk1Element

        #region ReadDk2Element

        /// <summary>
        /// Empty debug-only reader for dk2.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadDk2Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadDk2Element

        #region WriteDk2Element

        /// <summary>
        /// dk2 start element through the shared color writer.
        /// </summary>
        public static void WriteDk2Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, dk2);
        }

        #endregion // WriteDk2Element

        #region ReadEaElement

        /// <summary>
        /// Exposes charset as a non-nullable sbyte. The shared reader is called with resolution on,
        /// then the nullable result is unwrapped, taking Default_CT_TextFont_CharsetValue when it
        /// has no value. Example: an ea element with typeface only returns charset 1.
        /// </summary>
        public static void ReadEaElement(XmlPartManagerBase partManager, out string typefaceValue, out ST_Panose panoseValue, out sbyte? pitchFamilyValue, out sbyte charsetValue)
        {
            const bool resolveCharsetValue = true;
            // A separate nullable local is needed because an out argument must match the callee's
            // parameter type exactly, and the shared reader's charset parameter is sbyte?.
            sbyte? charsetValueNullable = null;
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_TextFontElement(partManager, ea, out typefaceValue, out panoseValue, out pitchFamilyValue, out charsetValueNullable, resolveCharsetValue);
            // Unwraps the nullable into the non-nullable out parameter, with the charset constant
            // as the value for the no-value case.
            charsetValue = charsetValueNullable.HasValue ? charsetValueNullable.Value : Default_CT_TextFont_CharsetValue;
            return;
        }

        #endregion // ReadEaElement

        #region WriteEaElement

        /// <summary>
        /// charset defaults to the value the shared writer suppresses, so ea gets a charset
        /// attribute only when the caller passes a different number.
        /// </summary>
        public static void WriteEaElement(XmlPartManagerBase partManager, string typefaceValue, ST_Panose panoseValue = null, sbyte? pitchFamilyValue = null, sbyte charsetValue = Default_CT_TextFont_CharsetValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_TextFontElement(partManager, ea, typefaceValue, panoseValue, pitchFamilyValue, charsetValue);
            return;
        }

        #endregion // WriteEaElement

        #region ReadEffectRefElement

        /// <summary>
        /// effectRef carries one style-matrix index in idx; a missing idx reads as 0 and a
        /// malformed one throws.
        /// </summary>
        public static void ReadEffectRefElement(XmlPartManagerBase partManager, out uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_StyleMatrixReferenceElement(partManager, effectRef, out idxValue);
            return;
        }

        #endregion // ReadEffectRefElement

        #region WriteEffectRefElement

        /// <summary>
        /// Writes effectRef with idx always present, even when 0.
        /// </summary>
        public static void WriteEffectRefElement(XmlPartManagerBase partManager, uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_StyleMatrixReferenceElement(partManager, effectRef, idxValue);
            return;
        }

        #endregion // WriteEffectRefElement

        #region ReadExtElement

        /// <summary>
        /// ext is a positive size; the shared reader fills a missing cx or cy with the
        /// default-constructed coordinate.
        /// </summary>
        public static void ReadExtElement(XmlPartManagerBase partManager, out ST_PositiveCoordinate cxValue, out ST_PositiveCoordinate cyValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveSize2DElement(partManager, ext, out cxValue, out cyValue);
            return;
        }

        #endregion // ReadExtElement

        #region WriteExtElement

        /// <summary>
        /// Writes ext with both cx and cy always present.
        /// </summary>
        public static void WriteExtElement(XmlPartManagerBase partManager, ST_PositiveCoordinate cxValue, ST_PositiveCoordinate cyValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveSize2DElement(partManager, ext, cxValue, cyValue);
            return;
        }

        #endregion // WriteExtElement

        #region ReadExtLstElement

        /// <summary>
        /// Debug-only; resolves extLst's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExtLstElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadExtLstElement

        #region WriteExtLstElement

        /// <summary>
        /// Starts extLst with no attributes; any extension entries are written after this returns.
        /// </summary>
        public static void WriteExtLstElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(extLst, _NamespacePrefix);
        }

        #endregion // WriteExtLstElement

        #region ReadExtraClrSchemeElement

        /// <summary>
        /// Debug-only reader for extraClrScheme; nothing is stored.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExtraClrSchemeElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadExtraClrSchemeElement

        #region WriteExtraClrSchemeElement

        /// <summary>
        /// Starts extraClrScheme with no attributes.
        /// </summary>
        public static void WriteExtraClrSchemeElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(extraClrScheme, _NamespacePrefix);
        }

        #endregion // WriteExtraClrSchemeElement

        #region ReadExtraClrSchemeLstElement

        /// <summary>
        /// Debug-only reader for extraClrSchemeLst; nothing is stored.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadExtraClrSchemeLstElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadExtraClrSchemeLstElement

        #region WriteExtraClrSchemeLstElement

        /// <summary>
        /// Starts extraClrSchemeLst with no attributes; its extraClrScheme children follow.
        /// </summary>
        public static void WriteExtraClrSchemeLstElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(extraClrSchemeLst, _NamespacePrefix);
        }

        #endregion // WriteExtraClrSchemeLstElement

        #region ReadFillRectElement

        /// <summary>
        /// fillRect uses the relative-rectangle reader, so missing sides come back as zero percent.
        /// </summary>
        public static void ReadFillRectElement(XmlPartManagerBase partManager, out ST_Percentage lValue, out ST_Percentage tValue, out ST_Percentage rValue, out ST_Percentage bValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_RelativeRectElement(partManager, fillRect, out lValue, out tValue, out rValue, out bValue);
            return;
        }

        #endregion // ReadFillRectElement

        #region WriteFillRectElement

        /// <summary>
        /// Writes fillRect through the rectangle writer, which drops zero sides; an all-zero
        /// rectangle becomes an element with no attributes.
        /// </summary>
        public static void WriteFillRectElement(XmlPartManagerBase partManager, ST_Percentage lValue, ST_Percentage tValue, ST_Percentage rValue, ST_Percentage bValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_RelativeRectElement(partManager, fillRect, lValue, tValue, rValue, bValue);
            return;
        }

        #endregion // WriteFillRectElement

        #region ReadFillRefElement

        /// <summary>
        /// fillRef carries one style-matrix index in idx; missing idx reads as 0.
        /// </summary>
        public static void ReadFillRefElement(XmlPartManagerBase partManager, out uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_StyleMatrixReferenceElement(partManager, fillRef, out idxValue);
            return;
        }

        #endregion // ReadFillRefElement

        #region WriteFillRefElement

        /// <summary>
        /// Writes fillRef with idx always present.
        /// </summary>
        public static void WriteFillRefElement(XmlPartManagerBase partManager, uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_StyleMatrixReferenceElement(partManager, fillRef, idxValue);
            return;
        }

        #endregion // WriteFillRefElement

        #region ReadFolHlinkElement

        /// <summary>
        /// Empty debug-only reader for the folHlink color slot.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadFolHlinkElement(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadFolHlinkElement

        #region WriteFolHlinkElement

        /// <summary>
        /// folHlink start element through the shared color writer.
        /// </summary>
        public static void WriteFolHlinkElement(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, folHlink);
        }

        #endregion // WriteFolHlinkElement

        #region ReadFontElement

        /// <summary>
        /// script and typeface both stay null when absent; no other attribute is read.
        /// </summary>
        public static void ReadFontElement(XmlPartManagerBase partManager, out string scriptValue, out string typefaceValue)
        {
            // Initialize the out parameters
            scriptValue = null;
            typefaceValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case script_Attribute:
                        scriptValue = attribute.Value;
                        break;
                    case typeface_Attribute:
                        typefaceValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadFontElement

        #region WriteFontElement

        /// <summary>
        /// script and typeface are both handed to WriteAttribute as given, with no null check here.
        /// </summary>
        public static void WriteFontElement(XmlPartManagerBase partManager, string scriptValue, string typefaceValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(font, _NamespacePrefix);



            // Write the attributes
            string strVal;

            strVal = scriptValue;
            partManager.XmlWriteManager.WriteAttribute(script_Attribute, strVal);

            strVal = typefaceValue;
            partManager.XmlWriteManager.WriteAttribute(typeface_Attribute, strVal);
        }
        #endregion // WriteFontElement

        #region ReadFontRefElement

        /// <summary>
        /// idx starts at major, and that same value is passed as the second argument to the enum
        /// parser; an element without idx reads as major.
        /// </summary>
        public static void ReadFontRefElement(XmlPartManagerBase partManager, out ST_FontCollectionIndex idxValue)
        {
            // Initialize the out parameters
            idxValue = ST_FontCollectionIndex.major;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case idx_Attribute:
                        // Passing the current idxValue gives the parser the initial major value,
                        // not a separately declared default.
                        idxValue = ParseAttributeEnumValue<ST_FontCollectionIndex>(attribute.Value, idxValue);
                        break;
                }
            }
        }

        #endregion // ReadFontRefElement

        #region WriteFontRefElement

        /// <summary>
        /// idx is always written, even when it is major, so the output never relies on the reader's
        /// default.
        /// </summary>
        public static void WriteFontRefElement(XmlPartManagerBase partManager, ST_FontCollectionIndex idxValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(fontRef, _NamespacePrefix);



            // Write the attributes
            string strVal = GetEnumAttributeString(idxValue);
            partManager.XmlWriteManager.WriteAttribute(idx_Attribute, strVal);
        }
        #endregion // WriteFontRefElement

        #region ReadFontSchemeElement

        /// <summary>
        /// name stays null when absent.
        /// </summary>
        public static void ReadFontSchemeElement(XmlPartManagerBase partManager, out string nameValue)
        {
            // Initialize the out parameters
            nameValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadFontSchemeElement

        #region WriteFontSchemeElement

        /// <summary>
        /// name is passed to WriteAttribute unfiltered.
        /// </summary>
        public static void WriteFontSchemeElement(XmlPartManagerBase partManager, string nameValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(fontScheme, _NamespacePrefix);



            // Write the attributes
            string strVal = nameValue;
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);
        }

        #endregion // WriteFontSchemeElement

        #region ReadGdElement

        /// <summary>
        /// name and fmla both stay null when absent; fmla is kept as raw text and not evaluated
        /// here.
        /// </summary>
        public static void ReadGdElement(XmlPartManagerBase partManager, out string nameValue, out string fmlaValue)
        {
            // Initialize the out parameters
            nameValue = null;
            fmlaValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;
                    case fmla_Attribute:
                        fmlaValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadGdElement

        #region WriteGdElement

        /// <summary>
        /// Both name and fmla are handed to WriteAttribute as given; output order is always name
        /// then fmla.
        /// </summary>
        public static void WriteGdElement(XmlPartManagerBase partManager, string nameValue, string fmlaValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(gd, _NamespacePrefix);



            // Write the attributes
            string strVal;

            strVal = nameValue;
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);

            strVal = fmlaValue;
            partManager.XmlWriteManager.WriteAttribute(fmla_Attribute, strVal);
        }

        #endregion // WriteGdElement

        #region ReadGraphicDataElement

        /// <summary>
        /// uri stays null when absent; it is kept as raw text.
        /// </summary>
        public static void ReadGraphicDataElement(XmlPartManagerBase partManager, out string uriValue)
        {
            // Initialize the out parameters
            uriValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case uri_Attribute:
                        uriValue = attribute.Value;
                        break;
                }
            }
        }
        #endregion // ReadGraphicDataElement        

        #region WriteGraphicDataElement

        /// <summary>
        /// uri is passed to WriteAttribute unfiltered.
        /// </summary>
        public static void WriteGraphicDataElement(XmlPartManagerBase partManager, string uriValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(graphicData, _NamespacePrefix);



            // Write the attributes
            string strVal = uriValue;
            partManager.XmlWriteManager.WriteAttribute(uri_Attribute, strVal);
        }
        #endregion // WriteGraphicDataElement

        #region ReadGraphicElement

        /// <summary>
        /// Debug-only; resolves graphic's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadGraphicElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadGraphicElement

        #region WriteGraphicElement

        /// <summary>
        /// Starts graphic with no attributes; its graphicData child follows.
        /// </summary>
        public static void WriteGraphicElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(graphic, _NamespacePrefix);
        }

        #endregion // WriteGraphicElement

        #region ReadGraphicFrameLocksElement

        /// <summary>
        /// Six lock flags, all starting at false, so an element without an attribute for a flag
        /// reads that flag as not set.
        /// </summary>
        public static void ReadGraphicFrameLocksElement(XmlPartManagerBase partManager, out bool noGrpValue, out bool noDrilldownValue, out bool noSelectValue, out bool noChangeAspectValue, out bool noMoveValue, out bool noResizeValue)
        {
            // Initialize the out parameters
            noGrpValue = false;
            noDrilldownValue = false;
            noSelectValue = false;
            noChangeAspectValue = false;
            noMoveValue = false;
            noResizeValue = false;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case noGrp_Attribute:
                        // Each flag is parsed with ST_OnOff.ParseBool; present flags overwrite the
                        // false default, even with false.
                        noGrpValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noDrilldown_Attribute:
                        noDrilldownValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noSelect_Attribute:
                        noSelectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeAspect_Attribute:
                        noChangeAspectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noMove_Attribute:
                        noMoveValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noResize_Attribute:
                        noResizeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadGraphicFrameLocksElement

        #region WriteGraphicFrameLocksElement

        /// <summary>
        /// All six flags default to false, and each is written only when true, mirroring the
        /// reader's false default. Example: noChangeAspect true alone writes a graphicFrameLocks
        /// element whose only attribute is noChangeAspect.
        /// </summary>
        public static void WriteGraphicFrameLocksElement(XmlPartManagerBase partManager, bool noGrpValue = false, bool noDrilldownValue = false, bool noSelectValue = false, bool noChangeAspectValue = false, bool noMoveValue = false, bool noResizeValue = false)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(graphicFrameLocks, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // Flags are checked independently, so any combination can appear.
            if (noGrpValue)
            {
                strVal = ST_OnOff.ToString(noGrpValue);
                partManager.XmlWriteManager.WriteAttribute(noGrp_Attribute, strVal);
            }

            if (noDrilldownValue)
            {
                strVal = ST_OnOff.ToString(noDrilldownValue);
                partManager.XmlWriteManager.WriteAttribute(noDrilldown_Attribute, strVal);
            }

            if (noSelectValue)
            {
                strVal = ST_OnOff.ToString(noSelectValue);
                partManager.XmlWriteManager.WriteAttribute(noSelect_Attribute, strVal);
            }

            if (noChangeAspectValue)
            {
                strVal = ST_OnOff.ToString(noChangeAspectValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeAspect_Attribute, strVal);
            }

            if (noMoveValue)
            {
                strVal = ST_OnOff.ToString(noMoveValue);
                partManager.XmlWriteManager.WriteAttribute(noMove_Attribute, strVal);
            }

            if (noResizeValue)
            {
                strVal = ST_OnOff.ToString(noResizeValue);
                partManager.XmlWriteManager.WriteAttribute(noResize_Attribute, strVal);
            }
        }

        #endregion // WriteGraphicFrameLocksElement

        #region ReadGrayElement

        /// <summary>
        /// Debug-only; resolves gray's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadGrayElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadGrayElement

        #region WriteGrayElement

        /// <summary>
        /// Starts gray with no attributes.
        /// </summary>
        public static void WriteGrayElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(gray, _NamespacePrefix);
        }
        #endregion // WriteGrayElement

        #region ReadGreenElement

        /// <summary>
        /// green carries one ST_Percentage in val; the shared reader returns the
        /// default-constructed value when val is missing.
        /// </summary>
        public static void ReadGreenElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, green, out valValue);
            return;
        }

        #endregion // ReadGreenElement

        #region WriteGreenElement

        /// <summary>
        /// Writes green with val always present.
        /// </summary>
        public static void WriteGreenElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, green, valValue);
            return;
        }

        #endregion // WriteGreenElement

        #region ReadGreenModElement

        /// <summary>
        /// greenMod shares the percentage reader with green.
        /// </summary>
        public static void ReadGreenModElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, greenMod, out valValue);
            return;
        }

        #endregion // ReadGreenModElement

        #region WriteGreenModElement

        /// <summary>
        /// Writes greenMod; val is never omitted.
        /// </summary>
        public static void WriteGreenModElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, greenMod, valValue);
            return;
        }

        #endregion // WriteGreenModElement

        #region ReadGreenOffElement

        /// <summary>
        /// greenOff shares the percentage reader with green and greenMod.
        /// </summary>
        public static void ReadGreenOffElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, greenOff, out valValue);
            return;
        }

        #endregion // ReadGreenOffElement

        #region WriteGreenOffElement

        /// <summary>
        /// Writes greenOff with val always present.
        /// </summary>
        public static void WriteGreenOffElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, greenOff, valValue);
            return;
        }

        #endregion // WriteGreenOffElement

        #region ReadGrpFillElement

        /// <summary>
        /// Debug-only; resolves grpFill's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadGrpFillElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadGrpFillElement

        #region WriteGrpFillElement

        /// <summary>
        /// Starts grpFill with no attributes.
        /// </summary>
        public static void WriteGrpFillElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(grpFill, _NamespacePrefix);
        }

        #endregion // WriteGrpFillElement

        #region ReadHeadEndElement

        /// <summary>
        /// headEnd uses the shared line-end reader, so each of type, w and len is null when absent.
        /// </summary>
        public static void ReadHeadEndElement(XmlPartManagerBase partManager, out ST_LineEndType? typeValue, out ST_LineEndWidth? wValue, out ST_LineEndLength? lenValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_LineEndPropertiesElement(partManager, headEnd, out typeValue, out wValue, out lenValue);
            return;
        }

        #endregion // ReadHeadEndElement

        #region WriteHeadEndElement

        /// <summary>
        /// Writes headEnd, emitting only the line-end attributes that have values.
        /// </summary>
        public static void WriteHeadEndElement(XmlPartManagerBase partManager, ST_LineEndType? typeValue, ST_LineEndWidth? wValue, ST_LineEndLength? lenValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_LineEndPropertiesElement(partManager, headEnd, typeValue, wValue, lenValue);
            return;
        }

        #endregion // WriteHeadEndElement

        #region ReadHlinkClickElement

        /// <summary>
        /// Defaults are chosen to match the writer's optional parameters: id null; invalidUrl,
        /// action, tgtFrame and tooltip empty strings; history true; highlightClick and endSnd
        /// false.
        /// </summary>
        public static void ReadHlinkClickElement(XmlPartManagerBase partManager, out string idValue, out string invalidUrlValue, out string actionValue, out string tgtFrameValue, out string tooltipValue, out bool historyValue, out bool highlightClickValue, out bool endSndValue)
        {
            // Initialize the out parameters
            idValue = null;
            invalidUrlValue = string.Empty;
            actionValue = string.Empty;
            tgtFrameValue = string.Empty;
            tooltipValue = string.Empty;
            // history is the one flag that starts at true, so an absent history reads as on.
            historyValue = true;
            highlightClickValue = false;
            endSndValue = false;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    // The relationship id is matched by its strict relationships-namespace name,
                    // as normalized above.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/id":
                        idValue = attribute.Value;
                        break;
                    case invalidUrl_Attribute:
                        invalidUrlValue = attribute.Value;
                        break;
                    case action_Attribute:
                        actionValue = attribute.Value;
                        break;
                    case tgtFrame_Attribute:
                        tgtFrameValue = attribute.Value;
                        break;
                    case tooltip_Attribute:
                        tooltipValue = attribute.Value;
                        break;
                    case history_Attribute:
                        // history, highlightClick and endSnd are all read with ST_OnOff.ParseBool.
                        historyValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case highlightClick_Attribute:
                        highlightClickValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case endSnd_Attribute:
                        endSndValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadHlinkClickElement

        #region WriteHlinkClickElement

        /// <summary>
        /// The five string attributes are always handed to WriteAttribute, empty strings and null
        /// included; the three booleans are written only when they differ from the reader's
        /// defaults.
        /// </summary>
        public static void WriteHlinkClickElement(XmlPartManagerBase partManager, string idValue = null, string invalidUrlValue = "", string actionValue = "", string tgtFrameValue = "", string tooltipValue = "", bool historyValue = true, bool highlightClickValue = false, bool endSndValue = false)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(hlinkClick, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // id defaults to null, unlike the other strings, which default to empty.
            strVal = idValue;
            partManager.XmlWriteManager.WriteAttribute("http://purl.oclc.org/ooxml/officeDocument/relationships/id", strVal);

            strVal = invalidUrlValue;
            partManager.XmlWriteManager.WriteAttribute(invalidUrl_Attribute, strVal);

            strVal = actionValue;
            partManager.XmlWriteManager.WriteAttribute(action_Attribute, strVal);

            strVal = tgtFrameValue;
            partManager.XmlWriteManager.WriteAttribute(tgtFrame_Attribute, strVal);

            strVal = tooltipValue;
            partManager.XmlWriteManager.WriteAttribute(tooltip_Attribute, strVal);

            // history is written only when false, because true is the reader's default. Example:
            // historyValue false writes history with ST_OnOff's text for false; true writes
            // nothing.
            if (!historyValue)
            {
                strVal = ST_OnOff.ToString(historyValue);
                partManager.XmlWriteManager.WriteAttribute(history_Attribute, strVal);
            }

            // highlightClick is written only when true, its non-default value.
            if (highlightClickValue)
            {
                strVal = ST_OnOff.ToString(highlightClickValue);
                partManager.XmlWriteManager.WriteAttribute(highlightClick_Attribute, strVal);
            }

            // endSnd follows the same rule: present only when true.
            if (endSndValue)
            {
                strVal = ST_OnOff.ToString(endSndValue);
                partManager.XmlWriteManager.WriteAttribute(endSnd_Attribute, strVal);
            }
        }
        #endregion // WriteHlinkClickElement

        #region ReadHlinkElement

        /// <summary>
        /// Empty debug-only reader for the hlink color slot.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadHlinkElement(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadHlinkElement

        #region WriteHlinkElement

        /// <summary>
        /// hlink start element through the shared color writer.
        /// </summary>
        public static void WriteHlinkElement(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, hlink);
        }

        #endregion // WriteHlinkElement

        #region ReadHueElement

        /// <summary>
        /// hue uses the positive fixed angle reader, so a missing val yields a zero angle.
        /// </summary>
        public static void ReadHueElement(XmlPartManagerBase partManager, out ST_PositiveFixedAngle valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveFixedAngleElement(partManager, hue, out valValue);
            return;
        }

        #endregion // ReadHueElement

        #region WriteHueElement

        /// <summary>
        /// Writes hue with val always present.
        /// </summary>
        public static void WriteHueElement(XmlPartManagerBase partManager, ST_PositiveFixedAngle valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveFixedAngleElement(partManager, hue, valValue);
            return;
        }

        #endregion // WriteHueElement

        #region ReadHueModElement

        /// <summary>
        /// hueMod is a positive percentage, unlike hue, which is an angle.
        /// </summary>
        public static void ReadHueModElement(XmlPartManagerBase partManager, out ST_PositivePercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositivePercentageElement(partManager, hueMod, out valValue);
            return;
        }

        #endregion // ReadHueModElement

        #region WriteHueModElement

        /// <summary>
        /// Writes hueMod with val always present, conformance-formatted.
        /// </summary>
        public static void WriteHueModElement(XmlPartManagerBase partManager, ST_PositivePercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositivePercentageElement(partManager, hueMod, valValue);
            return;
        }

        #endregion // WriteHueModElement

        #region ReadHueOffElement

        /// <summary>
        /// hueOff uses the plain angle reader rather than the positive fixed one used for hue; a
        /// missing val yields zero degrees.
        /// </summary>
        public static void ReadHueOffElement(XmlPartManagerBase partManager, out ST_Angle valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_AngleElement(partManager, hueOff, out valValue);
            return;
        }

        #endregion // ReadHueOffElement

        #region WriteHueOffElement

        /// <summary>
        /// Writes hueOff with val always present, even at zero degrees.
        /// </summary>
        public static void WriteHueOffElement(XmlPartManagerBase partManager, ST_Angle valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_AngleElement(partManager, hueOff, valValue);
            return;
        }

        #endregion // WriteHueOffElement

        #region ReadInvElement

        /// <summary>
        /// Debug-only; resolves inv's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadInvElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadInvElement

        #region WriteInvElement

        /// <summary>
        /// Starts inv with no attributes.
        /// </summary>
        public static void WriteInvElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(inv, _NamespacePrefix);
        }
        #endregion // WriteInvElement        

        #region ReadLatinElement

        /// <summary>
        /// Same pattern as ReadEaElement: the shared reader is called with resolution on and the
        /// nullable charset is unwrapped into a non-nullable out value, 1 when absent.
        /// </summary>
        public static void ReadLatinElement(XmlPartManagerBase partManager, out string typefaceValue, out ST_Panose panoseValue, out sbyte? pitchFamilyValue, out sbyte charsetValue)
        {
            const bool resolveCharsetValue = true;
            // Needed for the out argument, whose type must be exactly sbyte?.
            sbyte? charsetValueNullable = null;
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_TextFontElement(partManager, latin, out typefaceValue, out panoseValue, out pitchFamilyValue, out charsetValueNullable, resolveCharsetValue);
            // Unwraps to the non-nullable charset, using the charset constant when no value is
            // present.
            charsetValue = charsetValueNullable.HasValue ? charsetValueNullable.Value : Default_CT_TextFont_CharsetValue;
            return;
        }

        #endregion // ReadLatinElement

        #region WriteLatinElement

        /// <summary>
        /// charset defaults to the constant the shared writer suppresses, so latin gets a charset
        /// attribute only for other values.
        /// </summary>
        public static void WriteLatinElement(XmlPartManagerBase partManager, string typefaceValue, ST_Panose panoseValue = null, sbyte? pitchFamilyValue = null, sbyte charsetValue = Default_CT_TextFont_CharsetValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_TextFontElement(partManager, latin, typefaceValue, panoseValue, pitchFamilyValue, charsetValue);
            return;
        }

        #endregion // WriteLatinElement        

        #region ReadLnElement

        /// <summary>
        /// All four line attributes are nullable and stay null when absent, so only what the source
        /// specified is reported.
        /// </summary>
        public static void ReadLnElement(XmlPartManagerBase partManager, out ST_LineWidth? wValue, out ST_LineCap? capValue, out ST_CompoundLine? cmpdValue, out ST_PenAlignment? algnValue)
        {
            // Initialize the out parameters
            wValue = null;
            capValue = null;
            cmpdValue = null;
            algnValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case w_Attribute:
                        // w goes through ST_LineWidth.Parse, not int.Parse, so its text rules come
                        // from that type.
                        wValue = ST_LineWidth.Parse(attribute.Value);
                        break;
                    case cap_Attribute:
                        // cap, cmpd and algn pass rnd, sng and ctr respectively as the second
                        // argument to ParseAttributeEnumValue.
                        capValue = ParseAttributeEnumValue<ST_LineCap>(attribute.Value, ST_LineCap.rnd);
                        break;
                    case cmpd_Attribute:
                        cmpdValue = ParseAttributeEnumValue<ST_CompoundLine>(attribute.Value, ST_CompoundLine.sng);
                        break;
                    case algn_Attribute:
                        algnValue = ParseAttributeEnumValue<ST_PenAlignment>(attribute.Value, ST_PenAlignment.ctr);
                        break;
                }
            }
        }
        #endregion // ReadLnElement

        #region WriteLnElement

        /// <summary>
        /// Writes each line attribute only when it has a value; calling with all four null gives a
        /// bare ln.
        /// </summary>
        public static void WriteLnElement(XmlPartManagerBase partManager, ST_LineWidth? wValue, ST_LineCap? capValue, ST_CompoundLine? cmpdValue, ST_PenAlignment? algnValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(ln, _NamespacePrefix);



            // Write the attributes
            string strVal;

            if (wValue.HasValue)
            {
                // ToString is called on the nullable itself; since HasValue is true here,
                // Nullable<T>.ToString returns the inner value's ToString, the same text as
                // wValue.Value.ToString().
                strVal = wValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(w_Attribute, strVal);
            }

            if (capValue.HasValue)
            {
                // Enum attributes go through GetEnumAttributeString, like every other enum written
                // in this class.
                strVal = GetEnumAttributeString(capValue.Value);
                partManager.XmlWriteManager.WriteAttribute(cap_Attribute, strVal);
            }

            if (cmpdValue.HasValue)
            {
                strVal = GetEnumAttributeString(cmpdValue.Value);
                partManager.XmlWriteManager.WriteAttribute(cmpd_Attribute, strVal);
            }

            if (algnValue.HasValue)
            {
                strVal = GetEnumAttributeString(algnValue.Value);
                partManager.XmlWriteManager.WriteAttribute(algn_Attribute, strVal);
            }
        }
        #endregion // WriteLnElement

        #region ReadLnRefElement

        /// <summary>
        /// lnRef carries one style-matrix index in idx; a missing idx reads as 0.
        /// </summary>
        public static void ReadLnRefElement(XmlPartManagerBase partManager, out uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_StyleMatrixReferenceElement(partManager, lnRef, out idxValue);
            return;
        }

        #endregion // ReadLnRefElement

        #region WriteLnRefElement

        /// <summary>
        /// Writes lnRef with idx always present.
        /// </summary>
        public static void WriteLnRefElement(XmlPartManagerBase partManager, uint idxValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_StyleMatrixReferenceElement(partManager, lnRef, idxValue);
            return;
        }

        #endregion // WriteLnRefElement

        #region ReadLstStyleElement

        /// <summary>
        /// Debug-only; resolves lstStyle's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadLstStyleElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadLstStyleElement

        #region WriteLstStyleElement

        /// <summary>
        /// Starts lstStyle with no attributes.
        /// </summary>
        public static void WriteLstStyleElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(lstStyle, _NamespacePrefix);
        }

        #endregion // WriteLstStyleElement

        #region ReadLt1Element

        /// <summary>
        /// Empty debug-only reader for the lt1 color slot.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadLt1Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadLt1Element

        #region WriteLt1Element

        /// <summary>
        /// lt1 start element through the shared color writer.
        /// </summary>
        public static void WriteLt1Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, lt1);
        }

        #endregion // WriteLt1Element

        #region ReadLt2Element

        /// <summary>
        /// Empty debug-only reader for lt2.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadLt2Element(XmlPartManagerBase partManager)
        {
        }

        #endregion // ReadLt2Element

        #region WriteLt2Element

        /// <summary>
        /// lt2 start element through the shared color writer.
        /// </summary>
        public static void WriteLt2Element(XmlPartManagerBase partManager)
        {
            WriteCT_ColorElement(partManager, lt2);
        }

        #endregion // WriteLt2Element

        #region ReadLumElement

        /// <summary>
        /// lum carries one ST_Percentage in val; missing val yields the default-constructed value.
        /// </summary>
        public static void ReadLumElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, lum, out valValue);
            return;
        }

        #endregion // ReadLumElement

        #region WriteLumElement

        /// <summary>
        /// Writes lum with val always present.
        /// </summary>
        public static void WriteLumElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, lum, valValue);
            return;
        }

        #endregion // WriteLumElement

        #region ReadLumModElement

        /// <summary>
        /// lumMod shares the percentage reader with lum.
        /// </summary>
        public static void ReadLumModElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, lumMod, out valValue);
            return;
        }

        #endregion // ReadLumModElement

        #region WriteLumModElement

        /// <summary>
        /// Writes lumMod; val is never omitted.
        /// </summary>
        public static void WriteLumModElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, lumMod, valValue);
            return;
        }

        #endregion // WriteLumModElement

        #region ReadLumOffElement

        /// <summary>
        /// lumOff shares the percentage reader with lum and lumMod.
        /// </summary>
        public static void ReadLumOffElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, lumOff, out valValue);
            return;
        }

        #endregion // ReadLumOffElement

        #region WriteLumOffElement

        /// <summary>
        /// Writes lumOff with val always present.
        /// </summary>
        public static void WriteLumOffElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, lumOff, valValue);
            return;
        }

        #endregion // WriteLumOffElement

        #region ReadMajorFontElement

        /// <summary>
        /// Debug-only; resolves majorFont's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadMajorFontElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadMajorFontElement

        #region WriteMajorFontElement

        /// <summary>
        /// Starts majorFont with no attributes; its font children follow.
        /// </summary>
        public static void WriteMajorFontElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(majorFont, _NamespacePrefix);
        }
        #endregion // WriteMajorFontElement

        #region ReadMinorFontElement

        /// <summary>
        /// Debug-only; resolves minorFont's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadMinorFontElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadMinorFontElement

        #region WriteMinorFontElement

        /// <summary>
        /// Starts minorFont with no attributes.
        /// </summary>
        public static void WriteMinorFontElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(minorFont, _NamespacePrefix);
        }
        #endregion // WriteMinorFontElement

        #region ReadNoFillElement

        /// <summary>
        /// Debug-only; resolves noFill's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadNoFillElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadNoFillElement

        #region WriteNoFillElement

        /// <summary>
        /// Starts noFill, which carries no attributes.
        /// </summary>
        public static void WriteNoFillElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(noFill, _NamespacePrefix);
        }
        #endregion // WriteNoFillElement

        #region ReadObjectDefaults

        /// <summary>
        /// Debug-only; resolves objectDefaults' attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadObjectDefaults(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadObjectDefaults

        #region WriteObjectDefaults

        /// <summary>
        /// Starts objectDefaults with no attributes.
        /// </summary>
        public static void WriteObjectDefaults(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(objectDefaults, _NamespacePrefix);
        }
        #endregion // WriteObjectDefaults

        #region ReadOffElement

        /// <summary>
        /// off is a point; the shared reader fills a missing x or y with the default-constructed
        /// coordinate.
        /// </summary>
        public static void ReadOffElement(XmlPartManagerBase partManager, out ST_Coordinate xValue, out ST_Coordinate yValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_Point2DElement(partManager, off, out xValue, out yValue);
            return;
        }

        #endregion // ReadOffElement

        #region WriteOffElement

        /// <summary>
        /// Writes off with both x and y always present.
        /// </summary>
        public static void WriteOffElement(XmlPartManagerBase partManager, ST_Coordinate xValue, ST_Coordinate yValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_Point2DElement(partManager, off, xValue, yValue);
            return;
        }

        #endregion // WriteOffElement

        #region ReadPElement

        /// <summary>
        /// Debug-only; resolves the paragraph element's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadPElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadPElement

        #region WritePElement

        /// <summary>
        /// Starts the p element with no attributes; its properties and runs follow.
        /// </summary>
        public static void WritePElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(p, _NamespacePrefix);
        }
        #endregion // WritePElement     

        #region ReadPicLocksElement

        /// <summary>
        /// Eleven lock flags, all starting at false. It shares ten flags with spLocks but has
        /// noCrop where spLocks has noTextEdit.
        /// </summary>
        public static void ReadPicLocksElement(XmlPartManagerBase partManager, out bool noGrpValue, out bool noSelectValue, out bool noRotValue, out bool noChangeAspectValue, out bool noMoveValue, out bool noResizeValue, out bool noEditPointsValue, out bool noAdjustHandlesValue, out bool noChangeArrowheadsValue, out bool noChangeShapeTypeValue, out bool noCropValue)
        {
            // Initialize the out parameters
            noGrpValue = false;
            noSelectValue = false;
            noRotValue = false;
            noChangeAspectValue = false;
            noMoveValue = false;
            noResizeValue = false;
            noEditPointsValue = false;
            noAdjustHandlesValue = false;
            noChangeArrowheadsValue = false;
            noChangeShapeTypeValue = false;
            noCropValue = false;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case noGrp_Attribute:
                        noGrpValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noSelect_Attribute:
                        noSelectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noRot_Attribute:
                        noRotValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeAspect_Attribute:
                        noChangeAspectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noMove_Attribute:
                        noMoveValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noResize_Attribute:
                        noResizeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noEditPoints_Attribute:
                        noEditPointsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noAdjustHandles_Attribute:
                        noAdjustHandlesValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeArrowheads_Attribute:
                        noChangeArrowheadsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeShapeType_Attribute:
                        noChangeShapeTypeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noCrop_Attribute:
                        // noCrop is the flag that sets picLocks apart from spLocks.
                        noCropValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadPicLocksElement

        #region WritePicLocksElement

        /// <summary>
        /// Each of the eleven flags defaults to false and is written only when true, mirroring the
        /// reader; a call with no flags gives a bare picLocks.
        /// </summary>
        public static void WritePicLocksElement(XmlPartManagerBase partManager, bool noGrpValue = false, bool noSelectValue = false, bool noRotValue = false, bool noChangeAspectValue = false, bool noMoveValue = false, bool noResizeValue = false, bool noEditPointsValue = false, bool noAdjustHandlesValue = false, bool noChangeArrowheadsValue = false, bool noChangeShapeTypeValue = false, bool noCropValue = false)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(picLocks, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // Output order follows these blocks, so noGrp always comes first when present.
            if (noGrpValue)
            {
                strVal = ST_OnOff.ToString(noGrpValue);
                partManager.XmlWriteManager.WriteAttribute(noGrp_Attribute, strVal);
            }

            if (noSelectValue)
            {
                strVal = ST_OnOff.ToString(noSelectValue);
                partManager.XmlWriteManager.WriteAttribute(noSelect_Attribute, strVal);
            }

            if (noRotValue)
            {
                strVal = ST_OnOff.ToString(noRotValue);
                partManager.XmlWriteManager.WriteAttribute(noRot_Attribute, strVal);
            }

            if (noChangeAspectValue)
            {
                strVal = ST_OnOff.ToString(noChangeAspectValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeAspect_Attribute, strVal);
            }

            if (noMoveValue)
            {
                strVal = ST_OnOff.ToString(noMoveValue);
                partManager.XmlWriteManager.WriteAttribute(noMove_Attribute, strVal);
            }

            if (noResizeValue)
            {
                strVal = ST_OnOff.ToString(noResizeValue);
                partManager.XmlWriteManager.WriteAttribute(noResize_Attribute, strVal);
            }

            if (noEditPointsValue)
            {
                strVal = ST_OnOff.ToString(noEditPointsValue);
                partManager.XmlWriteManager.WriteAttribute(noEditPoints_Attribute, strVal);
            }

            if (noAdjustHandlesValue)
            {
                strVal = ST_OnOff.ToString(noAdjustHandlesValue);
                partManager.XmlWriteManager.WriteAttribute(noAdjustHandles_Attribute, strVal);
            }

            if (noChangeArrowheadsValue)
            {
                strVal = ST_OnOff.ToString(noChangeArrowheadsValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeArrowheads_Attribute, strVal);
            }

            if (noChangeShapeTypeValue)
            {
                strVal = ST_OnOff.ToString(noChangeShapeTypeValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeShapeType_Attribute, strVal);
            }

            if (noCropValue)
            {
                // noCrop is written last when present.
                strVal = ST_OnOff.ToString(noCropValue);
                partManager.XmlWriteManager.WriteAttribute(noCrop_Attribute, strVal);
            }
        }

        #endregion // WritePicLocksElement

        #region ReadPPrElement

        /// <summary>
        /// All eleven paragraph attributes are nullable and stay null when absent. marL, marR, lvl
        /// and indent are parsed by their own value types, defTabSz by ST_Coordinate32, and the
        /// booleans by ST_OnOff.ParseBool.
        /// </summary>
        public static void ReadPPrElement(XmlPartManagerBase partManager, out ST_TextMargin? marLValue, out ST_TextMargin? marRValue, out ST_TextIndentLevelType? lvlValue, out ST_TextIndent? indentValue, out ST_TextAlignType? algnValue, out ST_Coordinate32? defTabSzValue, out bool? rtlValue, out bool? eaLnBrkValue, out ST_TextFontAlignType? fontAlgnValue, out bool? latinLnBrkValue, out bool? hangingPunctValue)
        {
            // Initialize the out parameters
            marLValue = null;
            marRValue = null;
            lvlValue = null;
            indentValue = null;
            algnValue = null;
            defTabSzValue = null;
            rtlValue = null;
            eaLnBrkValue = null;
            fontAlgnValue = null;
            latinLnBrkValue = null;
            hangingPunctValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case marL_Attribute:
                        marLValue = ST_TextMargin.Parse(attribute.Value);
                        break;
                    case marR_Attribute:
                        marRValue = ST_TextMargin.Parse(attribute.Value);
                        break;
                    case lvl_Attribute:
                        // lvl goes through ST_TextIndentLevelType.Parse, so any range rules come
                        // from that type; nothing here checks the level.
                        lvlValue = ST_TextIndentLevelType.Parse(attribute.Value);
                        break;
                    case indent_Attribute:
                        indentValue = ST_TextIndent.Parse(attribute.Value);
                        break;
                    case algn_Attribute:
                        // algn passes l as the second argument to the enum parser; fontAlgn passes
                        // auto.
                        algnValue = ParseAttributeEnumValue<ST_TextAlignType>(attribute.Value, ST_TextAlignType.l);
                        break;
                    case defTabSz_Attribute:
                        defTabSzValue = ST_Coordinate32.Parse(attribute.Value);
                        break;
                    case rtl_Attribute:
                        rtlValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case eaLnBrk_Attribute:
                        eaLnBrkValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case fontAlgn_Attribute:
                        fontAlgnValue = ParseAttributeEnumValue<ST_TextFontAlignType>(attribute.Value, ST_TextFontAlignType.auto);
                        break;
                    case latinLnBrk_Attribute:
                        latinLnBrkValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case hangingPunct_Attribute:
                        hangingPunctValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadPPrElement

        #region WritePPrElement

        /// <summary>
        /// Every attribute is optional and written only when it has a value; calling with just the
        /// part manager writes a bare pPr.
        /// </summary>
        public static void WritePPrElement(XmlPartManagerBase partManager, ST_TextMargin? marLValue = null, ST_TextMargin? marRValue = null, ST_TextIndentLevelType? lvlValue = null, ST_TextIndent? indentValue = null, ST_TextAlignType? algnValue = null, ST_Coordinate32? defTabSzValue = null, bool? rtlValue = null, bool? eaLnBrkValue = null, ST_TextFontAlignType? fontAlgnValue = null, bool? latinLnBrkValue = null, bool? hangingPunctValue = null)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(pPr, _NamespacePrefix);



            // Write the attributes
            string strVal;
            if (marLValue.HasValue)
            {
                // The value types' own ToString gives the text that their Parse methods read back.
                strVal = marLValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(marL_Attribute, strVal);
            }

            if (marRValue.HasValue)
            {
                strVal = marRValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(marR_Attribute, strVal);
            }

            if (lvlValue.HasValue)
            {
                // lvl is written from ST_TextIndentLevelType's ToString, not from an integer
                // format.
                strVal = lvlValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(lvl_Attribute, strVal);
            }

            if (indentValue.HasValue)
            {
                strVal = indentValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(indent_Attribute, strVal);
            }

            if (algnValue.HasValue)
            {
                strVal = GetEnumAttributeString(algnValue.Value);
                partManager.XmlWriteManager.WriteAttribute(algn_Attribute, strVal);
            }

            if (defTabSzValue.HasValue)
            {
                strVal = defTabSzValue.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(defTabSz_Attribute, strVal);
            }

            if (rtlValue.HasValue)
            {
                // Nullable booleans are written for both true and false whenever they have a
                // value.
                strVal = ST_OnOff.ToString(rtlValue.Value);
                partManager.XmlWriteManager.WriteAttribute(rtl_Attribute, strVal);
            }

            if (eaLnBrkValue.HasValue)
            {
                strVal = ST_OnOff.ToString(eaLnBrkValue.Value);
                partManager.XmlWriteManager.WriteAttribute(eaLnBrk_Attribute, strVal);
            }

            if (fontAlgnValue.HasValue)
            {
                strVal = GetEnumAttributeString(fontAlgnValue.Value);
                partManager.XmlWriteManager.WriteAttribute(fontAlgn_Attribute, strVal);
            }

            if (latinLnBrkValue.HasValue)
            {
                strVal = ST_OnOff.ToString(latinLnBrkValue.Value);
                partManager.XmlWriteManager.WriteAttribute(latinLnBrk_Attribute, strVal);
            }

            if (hangingPunctValue.HasValue)
            {
                strVal = ST_OnOff.ToString(hangingPunctValue.Value);
                partManager.XmlWriteManager.WriteAttribute(hangingPunct_Attribute, strVal);
            }
        }
        #endregion // WritePPrElement

        #region ReadPrstClrElement

        /// <summary>
        /// val starts at black, and that value is passed as the second argument to the enum parser;
        /// an element without val reads as black.
        /// </summary>
        public static void ReadPrstClrElement(XmlPartManagerBase partManager, out ST_PresetColorVal valValue)
        {
            // Initialize the out parameters
            valValue = ST_PresetColorVal.black;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // The current valValue, still black at this point, is what the parser
                        // receives alongside the text.
                        valValue = ParseAttributeEnumValue<ST_PresetColorVal>(attribute.Value, valValue);
                        break;
                }
            }
        }
        #endregion // ReadPrstClrElement

        #region WritePrstClrElement

        /// <summary>
        /// val is always written, black included.
        /// </summary>
        public static void WritePrstClrElement(XmlPartManagerBase partManager, ST_PresetColorVal valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(prstClr, _NamespacePrefix);



            // Write the attributes
            string strVal = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WritePrstClrElement

        #region ReadPrstGeomElement

        /// <summary>
        /// prst starts at line, and that value goes to the enum parser as its second argument; a
        /// prstGeom without prst reads as line.
        /// </summary>
        public static void ReadPrstGeomElement(XmlPartManagerBase partManager, out ST_ShapeType prstValue)
        {
            // Initialize the out parameters
            prstValue = ST_ShapeType.line;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case prst_Attribute:
                        // The parser receives the initial line value alongside the attribute text.
                        prstValue = ParseAttributeEnumValue<ST_ShapeType>(attribute.Value, prstValue);
                        break;
                }
            }
        }

        #endregion // ReadPrstGeomElement

        #region WritePrstGeomElement

        /// <summary>
        /// prst is always written, even when it equals line.
        /// </summary>
        public static void WritePrstGeomElement(XmlPartManagerBase partManager, ST_ShapeType prstValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(prstGeom, _NamespacePrefix);



            // Write the attributes
            string strVal = GetEnumAttributeString(prstValue);
            partManager.XmlWriteManager.WriteAttribute(prst_Attribute, strVal);
        }

        #endregion // WritePrstGeomElement

        #region ReadRedElement

        /// <summary>
        /// red carries one ST_Percentage in val; missing val yields the default-constructed value.
        /// </summary>
        public static void ReadRedElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, red, out valValue);
            return;
        }

        #endregion // ReadRedElement

        #region WriteRedElement

        /// <summary>
        /// Writes red with val always present.
        /// </summary>
        public static void WriteRedElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, red, valValue);
            return;
        }

        #endregion // WriteRedElement

        #region ReadRedModElement

        /// <summary>
        /// redMod shares the percentage reader with red.
        /// </summary>
        public static void ReadRedModElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, redMod, out valValue);
            return;
        }

        #endregion // ReadRedModElement

        #region WriteRedModElement

        /// <summary>
        /// Writes redMod; val is never omitted.
        /// </summary>
        public static void WriteRedModElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, redMod, valValue);
            return;
        }

        #endregion // WriteRedModElement

        #region ReadRedOffElement

        /// <summary>
        /// redOff shares the percentage reader with red and redMod.
        /// </summary>
        public static void ReadRedOffElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, redOff, out valValue);
            return;
        }

        #endregion // ReadRedOffElement

        #region WriteRedOffElement

        /// <summary>
        /// Writes redOff with val always present.
        /// </summary>
        public static void WriteRedOffElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, redOff, valValue);
            return;
        }

        #endregion // WriteRedOffElement

        #region ReadRElement

        /// <summary>
        /// Debug-only; resolves the run element's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadRElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion // ReadRElement

        #region WriteRElement

        /// <summary>
        /// Starts the r element with no attributes; its properties and text follow.
        /// </summary>
        public static void WriteRElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(r, _NamespacePrefix);
        }
        #endregion // WriteRElement

        #region ReadRPrElement

        /// <summary>
        /// Reads run properties. Most outputs are nullable and stay null when absent. When resolve
        /// is true, four of them get the values the writer treats as defaults, so a read-then-write
        /// round trip leaves them out again.
        /// </summary>
        public static void ReadRPrElement(XmlPartManagerBase partManager, out bool? kumimojiValue, out string langValue, out string altLangValue, out ST_TextFontSize? szValue, out bool? bValue, out bool? iValue, out ST_TextUnderlineType? uValue, out ST_TextStrikeType? strikeValue, out int? kernValue, out ST_TextCapsType? capValue, out ST_TextPoint? spcValue, out bool? normalizeHValue, out ST_Percentage? baselineValue, out bool? noProofValue, out bool? dirtyValue, out bool? errValue, out bool? smtCleanValue, out uint? smtIdValue, out string bmkValue, string elementName = rPr, bool resolve = true)
        {
            // Initialize the out parameters
            kumimojiValue = null;
            langValue = null;
            altLangValue = null;
            szValue = null;
            bValue = null;
            iValue = null;
            uValue = null;
            strikeValue = null;
            kernValue = null;
            capValue = null;
            spcValue = null;
            normalizeHValue = null;
            baselineValue = null;
            noProofValue = null;
            dirtyValue = null; // Should be initialized to be true, if not set
            errValue = null; // Should be initialized to be false, if not set
            smtCleanValue = null; // Should be initialized to be true, if not set
            smtIdValue = null; // Should be initialized to be 0, if not set
            bmkValue = null;

            // Nineteen attribute names are recognized; any other attribute on the element is
            // skipped.
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case kumimoji_Attribute:
                        kumimojiValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case lang_Attribute:
                        langValue = attribute.Value;
                        break;
                    case altLang_Attribute:
                        altLangValue = attribute.Value;
                        break;
                    case sz_Attribute:
                        // sz is parsed by ST_TextFontSize, so size rules come from that type.
                        szValue = ST_TextFontSize.Parse(attribute.Value);
                        break;
                    case b_Attribute:
                        bValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case i_Attribute:
                        iValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case u_Attribute:
                        // u passes none and strike passes noStrike as the second argument to the
                        // enum parser; cap passes none.
                        uValue = ParseAttributeEnumValue<ST_TextUnderlineType>(attribute.Value, ST_TextUnderlineType.none);
                        break;
                    case strike_Attribute:
                        strikeValue = ParseAttributeEnumValue<ST_TextStrikeType>(attribute.Value, ST_TextStrikeType.noStrike);
                        break;
                    case kern_Attribute:
                        // kern uses int.Parse with the invariant culture and throws on text that
                        // is not a whole number in range.
                        kernValue = int.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case cap_Attribute:
                        capValue = ParseAttributeEnumValue<ST_TextCapsType>(attribute.Value, ST_TextCapsType.none);
                        break;
                    case spc_Attribute:
                        // spc goes through ST_TextPoint.Parse, not int.Parse.
                        spcValue = ST_TextPoint.Parse(attribute.Value);
                        break;
                    case normalizeH_Attribute:
                        normalizeHValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case baseline_Attribute:
                        // baseline is a percentage and, like every percentage here, is parsed with
                        // the document's conformance class.
                        baselineValue = ST_Percentage.Parse(attribute.Value, partManager.DocumentManager.Conformance);
                        break;
                    case noProof_Attribute:
                        noProofValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case dirty_Attribute:
                        dirtyValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case err_Attribute:
                        errValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case smtClean_Attribute:
                        smtCleanValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case smtId_Attribute:
                        // smtId is a uint, so a negative value in the source throws
                        // OverflowException.
                        smtIdValue = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
                        break;
                    case bmk_Attribute:
                        bmkValue = attribute.Value;
                        break;
                }
            }

            // Default initialize some attributes if required
            if (resolve)
            {
                // Fills the four unset values with what the writer suppresses. Example: a run
                // without dirty, err, smtClean or smtId reads as dirty true, err false, smtClean
                // true, smtId 0, and writing those back produces none of the four attributes.
                if (dirtyValue == null)
                    dirtyValue = true;

                // default(bool) is false.
                if (errValue == null)
                    errValue = default(bool);

                // smtClean, like dirty, resolves to true.
                if (smtCleanValue == null)
                    smtCleanValue = true;

                // default(uint) is 0.
                if (smtIdValue == null)
                    smtIdValue = default(uint);
            }
        }

        #endregion // ReadRPrElement

        #region WriteRPrElement

        /// <summary>
        /// The parameter defaults for dirty, err, smtClean and smtId equal the reader's resolved
        /// values, and each is written only when it has a value that differs from its default; null
        /// also omits it.
        /// </summary>
        public static void WriteRPrElement(XmlPartManagerBase partManager, bool? kumimojiValue = null, string langValue = null, string altLangValue = null, ST_TextFontSize? szValue = null, bool? bValue = null, bool? iValue = null, ST_TextUnderlineType? uValue = null, ST_TextStrikeType? strikeValue = null, int? kernValue = null, ST_TextCapsType? capValue = null, ST_TextPoint? spcValue = null, bool? normalizeHValue = null, ST_Percentage? baselineValue = null, bool? noProofValue = null, bool? dirtyValue = true, bool? errValue = false, bool? smtCleanValue = true, uint? smtIdValue = 0u, string bmkValue = null)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(rPr, _NamespacePrefix);



            // Write the attributes
            string strVal;
            // These locals hold unwrapped values just before formatting; each is assigned only
            // inside the branch that uses it.
            ST_TextFontSize szValuePodH;
            int kernValuePodH;
            ST_TextPoint spcValuePodH;
            ST_Percentage baselineValuePodH;


            // kumimoji is written for true and false whenever it has a value.
            if (kumimojiValue.HasValue)
            {
                strVal = ST_OnOff.ToString(kumimojiValue.Value);
                partManager.XmlWriteManager.WriteAttribute(kumimoji_Attribute, strVal);
            }

            // lang is handed to WriteAttribute as given, null included, with no check here.
            strVal = langValue;
            partManager.XmlWriteManager.WriteAttribute(lang_Attribute, strVal);

            // altLang follows lang: passed through unfiltered.
            strVal = altLangValue;
            partManager.XmlWriteManager.WriteAttribute(altLang_Attribute, strVal);

            // sz is written only when supplied, from ST_TextFontSize's own text form.
            if (szValue.HasValue)
            {
                szValuePodH = szValue.Value;
                strVal = szValuePodH.ToString();
                partManager.XmlWriteManager.WriteAttribute(sz_Attribute, strVal);
            }

            // Bold and italic are nullable, so an explicit false is still written.
            if (bValue.HasValue)
            {
                strVal = ST_OnOff.ToString(bValue.Value);
                partManager.XmlWriteManager.WriteAttribute(b_Attribute, strVal);
            }

            if (iValue.HasValue)
            {
                strVal = ST_OnOff.ToString(iValue.Value);
                partManager.XmlWriteManager.WriteAttribute(i_Attribute, strVal);
            }

            if (uValue.HasValue)
            {
                strVal = GetEnumAttributeString(uValue.Value);
                partManager.XmlWriteManager.WriteAttribute(u_Attribute, strVal);
            }

            if (strikeValue.HasValue)
            {
                strVal = GetEnumAttributeString(strikeValue.Value);
                partManager.XmlWriteManager.WriteAttribute(strike_Attribute, strVal);
            }

            if (kernValue.HasValue)
            {
                // kern is formatted with the invariant culture, matching how it is parsed.
                kernValuePodH = kernValue.Value;
                strVal = kernValuePodH.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(kern_Attribute, strVal);
            }

            if (capValue.HasValue)
            {
                strVal = GetEnumAttributeString(capValue.Value);
                partManager.XmlWriteManager.WriteAttribute(cap_Attribute, strVal);
            }

            if (spcValue.HasValue)
            {
                spcValuePodH = spcValue.Value;
                strVal = spcValuePodH.ToString();
                partManager.XmlWriteManager.WriteAttribute(spc_Attribute, strVal);
            }

            if (normalizeHValue.HasValue)
            {
                strVal = ST_OnOff.ToString(normalizeHValue.Value);
                partManager.XmlWriteManager.WriteAttribute(normalizeH_Attribute, strVal);
            }

            if (baselineValue.HasValue)
            {
                // baseline is formatted for the document's conformance, the same class the reader
                // parses it with.
                baselineValuePodH = baselineValue.Value;
                strVal = baselineValuePodH.ToString(partManager.DocumentManager.Conformance);
                partManager.XmlWriteManager.WriteAttribute(baseline_Attribute, strVal);
            }

            if (noProofValue.HasValue)
            {
                strVal = ST_OnOff.ToString(noProofValue.Value);
                partManager.XmlWriteManager.WriteAttribute(noProof_Attribute, strVal);
            }

            // dirty is written only when explicitly false; null and true both omit it. Example:
            // dirtyValue false writes dirty with ST_OnOff's text for false.
            if (dirtyValue.HasValue && dirtyValue != true)
            {
                strVal = ST_OnOff.ToString(dirtyValue.Value);
                partManager.XmlWriteManager.WriteAttribute(dirty_Attribute, strVal);
            }

            // err is written only when true, since false is its default.
            if (errValue.HasValue && errValue != false)
            {
                strVal = ST_OnOff.ToString(errValue.Value);
                partManager.XmlWriteManager.WriteAttribute(err_Attribute, strVal);
            }

            // smtClean is written only when false, the reverse of its default true.
            if (smtCleanValue.HasValue && smtCleanValue != true)
            {
                strVal = ST_OnOff.ToString(smtCleanValue.Value);
                partManager.XmlWriteManager.WriteAttribute(smtClean_Attribute, strVal);
            }

            // smtId is written only when non-zero; 0 is the value the reader resolves for a
            // missing smtId.
            if (smtIdValue.HasValue && smtIdValue != 0u)
            {
                smtIdValue = smtIdValue.Value;
                // Formatted with the invariant culture, matching the reader's uint.Parse.
                strVal = smtIdValue.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(smtId_Attribute, strVal);
            }

            // bmk is always handed to WriteAttribute, null included, and is the last attribute
            // written.
            strVal = bmkValue;
            partManager.XmlWriteManager.WriteAttribute(bmk_Attribute, strVal);
        }

        #endregion // WriteRPrElement

        #region ReadSatElement

        /// <summary>
        /// sat carries one ST_Percentage in val; missing val yields the default-constructed value.
        /// </summary>
        public static void ReadSatElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, sat, out valValue);
            return;
        }

        #endregion // ReadSatElement

        #region WriteSatElement

        /// <summary>
        /// Writes sat with val always present.
        /// </summary>
        public static void WriteSatElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, sat, valValue);
            return;
        }

        #endregion // WriteSatElement

        #region ReadSatModElement

        /// <summary>
        /// satMod shares the percentage reader with sat.
        /// </summary>
        public static void ReadSatModElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, satMod, out valValue);
            return;
        }

        #endregion // ReadSatModElement

        #region WriteSatModElement

        /// <summary>
        /// Writes satMod; val is never omitted.
        /// </summary>
        public static void WriteSatModElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, satMod, valValue);
            return;
        }

        #endregion // WriteSatModElement

        #region ReadSatOffElement

        /// <summary>
        /// satOff shares the percentage reader with sat and satMod.
        /// </summary>
        public static void ReadSatOffElement(XmlPartManagerBase partManager, out ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PercentageElement(partManager, satOff, out valValue);
            return;
        }

        #endregion // ReadSatOffElement

        #region WriteSatOffElement

        /// <summary>
        /// Writes satOff with val always present.
        /// </summary>
        public static void WriteSatOffElement(XmlPartManagerBase partManager, ST_Percentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PercentageElement(partManager, satOff, valValue);
            return;
        }

        #endregion // WriteSatOffElement

        #region ReadSchemeClrElement

        /// <summary>
        /// val starts at bg1, which is also passed to the enum parser as its second argument; a
        /// schemeClr without val reads as bg1.
        /// </summary>
        public static void ReadSchemeClrElement(XmlPartManagerBase partManager, out ST_SchemeColorVal valValue)
        {
            // Initialize the out parameters
            valValue = ST_SchemeColorVal.bg1;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // The parser receives the initial bg1 value together with the attribute
                        // text.
                        valValue = ParseAttributeEnumValue<ST_SchemeColorVal>(attribute.Value, valValue);
                        break;
                }
            }
        }

        #endregion // ReadSchemeClrElement

        #region WriteSchemeClrElement

        /// <summary>
        /// val is always written, bg1 included.
        /// </summary>
        public static void WriteSchemeClrElement(XmlPartManagerBase partManager, ST_SchemeColorVal valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(schemeClr, _NamespacePrefix);



            // Write the attributes
            string strVal = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }

        #endregion // WriteSchemeClrElement

        #region ReadShadeElement

        /// <summary>
        /// shade carries a positive fixed percentage in val; missing val yields the
        /// default-constructed value.
        /// </summary>
        public static void ReadShadeElement(XmlPartManagerBase partManager, out ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveFixedPercentageElement(partManager, shade, out valValue);
            return;
        }

        #endregion // ReadShadeElement

        #region WriteShadeElement

        /// <summary>
        /// Writes shade with val always present.
        /// </summary>
        public static void WriteShadeElement(XmlPartManagerBase partManager, ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveFixedPercentageElement(partManager, shade, valValue);
            return;
        }

        #endregion // WriteShadeElement

        #region ReadSolidFillElement

        /// <summary>
        /// Debug-only; resolves solidFill's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadSolidFillElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadSolidFillElement

        #region WriteSolidFillElement

        /// <summary>
        /// Starts solidFill with no attributes; the color follows as a child.
        /// </summary>
        public static void WriteSolidFillElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(solidFill, _NamespacePrefix);
        }

        #endregion // WriteSolidFillElement

        #region ReadSpLocksElement

        /// <summary>
        /// Eleven lock flags, all starting at false; it matches picLocks except that noTextEdit
        /// replaces noCrop.
        /// </summary>
        public static void ReadSpLocksElement(XmlPartManagerBase partManager, out bool noGrpValue, out bool noSelectValue, out bool noRotValue, out bool noChangeAspectValue, out bool noMoveValue, out bool noResizeValue, out bool noEditPointsValue, out bool noAdjustHandlesValue, out bool noChangeArrowheadsValue, out bool noChangeShapeTypeValue, out bool noTextEditValue)
        {
            // Initialize the out parameters
            noGrpValue = false;
            noSelectValue = false;
            noRotValue = false;
            noChangeAspectValue = false;
            noMoveValue = false;
            noResizeValue = false;
            noEditPointsValue = false;
            noAdjustHandlesValue = false;
            noChangeArrowheadsValue = false;
            noChangeShapeTypeValue = false;
            noTextEditValue = false;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case noGrp_Attribute:
                        noGrpValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noSelect_Attribute:
                        noSelectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noRot_Attribute:
                        noRotValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeAspect_Attribute:
                        noChangeAspectValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noMove_Attribute:
                        noMoveValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noResize_Attribute:
                        noResizeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noEditPoints_Attribute:
                        noEditPointsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noAdjustHandles_Attribute:
                        noAdjustHandlesValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeArrowheads_Attribute:
                        noChangeArrowheadsValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noChangeShapeType_Attribute:
                        noChangeShapeTypeValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case noTextEdit_Attribute:
                        // noTextEdit is the flag that distinguishes spLocks from picLocks.
                        noTextEditValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadSpLocksElement

        #region WriteSpLocksElement

        /// <summary>
        /// Each flag defaults to false and is written only when true, mirroring the reader's false
        /// default.
        /// </summary>
        public static void WriteSpLocksElement(XmlPartManagerBase partManager, bool noGrpValue = false, bool noSelectValue = false, bool noRotValue = false, bool noChangeAspectValue = false, bool noMoveValue = false, bool noResizeValue = false, bool noEditPointsValue = false, bool noAdjustHandlesValue = false, bool noChangeArrowheadsValue = false, bool noChangeShapeTypeValue = false, bool noTextEditValue = false)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(spLocks, _NamespacePrefix);



            // Write the attributes
            string strVal;

            // Output order follows these blocks: noGrp first, noTextEdit last.
            if (noGrpValue)
            {
                strVal = ST_OnOff.ToString(noGrpValue);
                partManager.XmlWriteManager.WriteAttribute(noGrp_Attribute, strVal);
            }

            if (noSelectValue)
            {
                strVal = ST_OnOff.ToString(noSelectValue);
                partManager.XmlWriteManager.WriteAttribute(noSelect_Attribute, strVal);
            }

            if (noRotValue)
            {
                strVal = ST_OnOff.ToString(noRotValue);
                partManager.XmlWriteManager.WriteAttribute(noRot_Attribute, strVal);
            }

            if (noChangeAspectValue)
            {
                strVal = ST_OnOff.ToString(noChangeAspectValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeAspect_Attribute, strVal);
            }

            if (noMoveValue)
            {
                strVal = ST_OnOff.ToString(noMoveValue);
                partManager.XmlWriteManager.WriteAttribute(noMove_Attribute, strVal);
            }

            if (noResizeValue)
            {
                strVal = ST_OnOff.ToString(noResizeValue);
                partManager.XmlWriteManager.WriteAttribute(noResize_Attribute, strVal);
            }

            if (noEditPointsValue)
            {
                strVal = ST_OnOff.ToString(noEditPointsValue);
                partManager.XmlWriteManager.WriteAttribute(noEditPoints_Attribute, strVal);
            }

            if (noAdjustHandlesValue)
            {
                strVal = ST_OnOff.ToString(noAdjustHandlesValue);
                partManager.XmlWriteManager.WriteAttribute(noAdjustHandles_Attribute, strVal);
            }

            if (noChangeArrowheadsValue)
            {
                strVal = ST_OnOff.ToString(noChangeArrowheadsValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeArrowheads_Attribute, strVal);
            }

            if (noChangeShapeTypeValue)
            {
                strVal = ST_OnOff.ToString(noChangeShapeTypeValue);
                partManager.XmlWriteManager.WriteAttribute(noChangeShapeType_Attribute, strVal);
            }

            if (noTextEditValue)
            {
                // noTextEdit is written last when present.
                strVal = ST_OnOff.ToString(noTextEditValue);
                partManager.XmlWriteManager.WriteAttribute(noTextEdit_Attribute, strVal);
            }
        }
        #endregion // WriteSpLocksElement

        #region ReadSrcRectElement

        /// <summary>
        /// srcRect uses the relative-rectangle reader, so missing sides come back as zero percent.
        /// </summary>
        public static void ReadSrcRectElement(XmlPartManagerBase partManager, out ST_Percentage lValue, out ST_Percentage tValue, out ST_Percentage rValue, out ST_Percentage bValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_RelativeRectElement(partManager, srcRect, out lValue, out tValue, out rValue, out bValue);
            return;
        }

        #endregion // ReadSrcRectElement

        #region WriteSrcRectElement

        /// <summary>
        /// Writes srcRect through the rectangle writer, which drops zero sides. Example: a crop of
        /// only b = 10% writes just b.
        /// </summary>
        public static void WriteSrcRectElement(XmlPartManagerBase partManager, ST_Percentage lValue, ST_Percentage tValue, ST_Percentage rValue, ST_Percentage bValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_RelativeRectElement(partManager, srcRect, lValue, tValue, rValue, bValue);
            return;
        }

        #endregion // WriteSrcRectElement

        #region ReadSrgbClrElement

        /// <summary>
        /// val starts at ST_HexColorRGB.Empty, so an srgbClr without val returns that value.
        /// </summary>
        public static void ReadSrgbClrElement(XmlPartManagerBase partManager, out ST_HexColorRGB valValue)
        {
            // Initialize the out parameters
            valValue = ST_HexColorRGB.Empty;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // ST_HexColorRGB.Parse converts the hex text; any error from it propagates
                        // to the caller.
                        valValue = ST_HexColorRGB.Parse(attribute.Value);
                        break;
                }
            }
        }
        #endregion // ReadSrgbClrElement

        #region WriteSrgbClrElement

        /// <summary>
        /// val is always written from the color's own ToString, with no special case for Empty.
        /// </summary>
        public static void WriteSrgbClrElement(XmlPartManagerBase partManager, ST_HexColorRGB valValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(srgbClr, _NamespacePrefix);



            // Write the attributes
            string strVal = valValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);
        }
        #endregion // WriteSrgbClrElement

        #region ReadStretchElement

        /// <summary>
        /// Debug-only; resolves stretch's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadStretchElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadStretchElement

        #region WriteStretchElement

        /// <summary>
        /// Starts stretch with no attributes; its fillRect child follows.
        /// </summary>
        public static void WriteStretchElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(stretch, _NamespacePrefix);
        }

        #endregion // WriteStretchElement

        #region ReadSysClrElement

        /// <summary>
        /// val starts at activeBorder, passed to the enum parser as its second argument; lastClr
        /// starts at ST_HexColorRGB.Empty and keeps it when absent.
        /// </summary>
        public static void ReadSysClrElement(XmlPartManagerBase partManager, out ST_SystemColorVal valValue, out ST_HexColorRGB lastClrValue)
        {
            // Initialize the out parameters
            valValue = ST_SystemColorVal.activeBorder;
            lastClrValue = ST_HexColorRGB.Empty;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case val_Attribute:
                        // The parser gets the initial activeBorder value alongside the attribute
                        // text.
                        valValue = ParseAttributeEnumValue<ST_SystemColorVal>(attribute.Value, valValue);
                        break;
                    case lastClr_Attribute:
                        // lastClr is parsed with the same hex-color parser as srgbClr's val.
                        lastClrValue = ST_HexColorRGB.Parse(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadSysClrElement

        #region WriteSysClrElement

        /// <summary>
        /// Both attributes are always written: val as enum text and lastClr from its own ToString,
        /// even when lastClr is Empty.
        /// </summary>
        public static void WriteSysClrElement(XmlPartManagerBase partManager, ST_SystemColorVal valValue, ST_HexColorRGB lastClrValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(sysClr, _NamespacePrefix);



            // Write the attributes
            string strVal = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(val_Attribute, strVal);

            // lastClr follows val, so the output order is fixed.
            strVal = lastClrValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(lastClr_Attribute, strVal);
        }

        #endregion // WriteSysClrElement

        #region ReadTailEndElement

        /// <summary>
        /// tailEnd uses the shared line-end reader, so each of type, w and len is null when absent.
        /// </summary>
        public static void ReadTailEndElement(XmlPartManagerBase partManager, out ST_LineEndType? typeValue, out ST_LineEndWidth? wValue, out ST_LineEndLength? lenValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_LineEndPropertiesElement(partManager, tailEnd, out typeValue, out wValue, out lenValue);
            return;
        }

        #endregion // ReadTailEndElement

        #region WriteTailEndElement

        /// <summary>
        /// Writes tailEnd, emitting only the line-end attributes that have values.
        /// </summary>
        public static void WriteTailEndElement(XmlPartManagerBase partManager, ST_LineEndType? typeValue, ST_LineEndWidth? wValue, ST_LineEndLength? lenValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_LineEndPropertiesElement(partManager, tailEnd, typeValue, wValue, lenValue);
            return;
        }

        #endregion // WriteTailEndElement

        #region ReadTElement

        /// <summary>
        /// Reads the element's text content through the base helper with
        /// PreserveSpaceMode.HonorBoth, the same mode the writer uses, so whitespace handling
        /// matches in both directions.
        /// </summary>
        public static void ReadTElement(XmlPartManagerBase partManager, out string value)
        {
            XmlNamespaceDefinitionBase.ReadXmlStringElement(partManager, t, out value, PreserveSpaceMode.HonorBoth);
        }

        #endregion // ReadTElement

        #region WriteTElement

        /// <summary>
        /// Writes t with the "a" prefix through the base helper; the null argument and the
        /// HonorBoth mode are passed straight through to it.
        /// </summary>
        public static void WriteTElement(XmlPartManagerBase partManager, string value)
        {
            XmlNamespaceDefinitionBase.WriteXmlStringElement(partManager, t, _NamespacePrefix, value, null, PreserveSpaceMode.HonorBoth);
        }

        #endregion // WriteTElement        

        #region ReadThemeElement

        /// <summary>
        /// name stays null when absent.
        /// </summary>
        public static void ReadThemeElement(XmlPartManagerBase partManager, out string nameValue)
        {
            // Initialize the out parameters
            nameValue = null;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case name_Attribute:
                        nameValue = attribute.Value;
                        break;
                }
            }
        }

        #endregion // ReadThemeElement

        #region WriteThemeElement

        /// <summary>
        /// Starts theme, writes name unfiltered, then declares the IGOfficeExtensions namespace.
        /// </summary>
        public static void WriteThemeElement(XmlPartManagerBase partManager, string nameValue)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(theme, _NamespacePrefix);



            // Write the attributes
            string strVal = nameValue;
            // After name, a namespace declaration for IGOfficeExtensions.Instance is added while
            // theme is the open element; in XML a declaration on an element is in scope for all
            // its descendants.
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, strVal);

            // Write namespaces
            partManager.XmlWriteManager.WriteNamespaceDeclaration((XmlNamespaceDefinitionBase)IGOfficeExtensions.Instance, true);
        }

        #endregion // WriteThemeElement

        #region ReadThemeElementsElement

        /// <summary>
        /// Debug-only; resolves themeElements' attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadThemeElementsElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadThemeElementsElement

        #region WriteThemeElementsElement

        /// <summary>
        /// Starts themeElements with no attributes.
        /// </summary>
        public static void WriteThemeElementsElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(themeElements, _NamespacePrefix);
        }

        #endregion // WriteThemeElementsElement

        #region ReadThemeManagerElement

        /// <summary>
        /// Debug-only; resolves themeManager's attribute names without storing them.
        /// </summary>
        [Conditional("DEBUG")]
        public static void ReadThemeManagerElement(XmlPartManagerBase partManager)
        {
            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }

        #endregion // ReadThemeManagerElement

        #region WriteThemeManagerElement

        /// <summary>
        /// Starts themeManager with no attributes.
        /// </summary>
        public static void WriteThemeManagerElement(XmlPartManagerBase partManager)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(themeManager, _NamespacePrefix);
        }

        #endregion // WriteThemeManagerElement

        #region ReadTintElement

        /// <summary>
        /// tint carries a positive fixed percentage in val; missing val yields the
        /// default-constructed value.
        /// </summary>
        public static void ReadTintElement(XmlPartManagerBase partManager, out ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            ReadCT_PositiveFixedPercentageElement(partManager, tint, out valValue);
            return;
        }

        #endregion // ReadTintElement

        #region WriteTintElement

        /// <summary>
        /// Writes tint with val always present.
        /// </summary>
        public static void WriteTintElement(XmlPartManagerBase partManager, ST_PositiveFixedPercentage valValue)
        {
            // We can just let type-specific method do its thing because this element has no special treatment
            WriteCT_PositiveFixedPercentageElement(partManager, tint, valValue);
            return;
        }

        #endregion // WriteTintElement

        #region ReadXfrmElement

        /// <summary>
        /// rot starts at zero degrees and both flips at false, matching the writer, which omits
        /// each of them at those values.
        /// </summary>
        public static void ReadXfrmElement(XmlPartManagerBase partManager, out ST_Angle rotValue, out bool flipHValue, out bool flipVValue)
        {
            // Initialize the out parameters
            rotValue = ST_Angle.FromDegrees(0.0f);
            flipHValue = false;
            flipVValue = false;

            foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                // Get the attribute name
                QualifiedNameInfo attributeNameInfo = attribute.AttributeName;
                string attributeName = attributeNameInfo.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attributeName)
                {
                    case rot_Attribute:
                        // rot is parsed as an ST_Angle, the same type the writer tests for zero
                        // degrees.
                        rotValue = ST_Angle.Parse(attribute.Value);
                        break;
                    case flipH_Attribute:
                        // flipH and flipV are read with ST_OnOff.ParseBool.
                        flipHValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                    case flipV_Attribute:
                        flipVValue = ST_OnOff.ParseBool(attribute.Value);
                        break;
                }
            }
        }

        #endregion // ReadXfrmElement

        #region WriteXfrmElement

        /// <summary>
        /// All three attributes are optional; rot defaults to default(ST_Angle) and each flip to
        /// false.
        /// </summary>
        public static void WriteXfrmElement(XmlPartManagerBase partManager, ST_Angle rotValue = default, bool flipHValue = false, bool flipVValue = false)
        {
            // Start the element
            partManager.XmlWriteManager.WriteStartElement(xfrm, _NamespacePrefix);

            // Write the attributes
            string strVal;

            // The test is on ToDegrees, so any angle whose degree value is exactly 0 is omitted.
            // Example: 90 degrees writes rot, 0 degrees writes nothing and the reader restores
            // zero.
            if (rotValue.ToDegrees() != 0.0f)
            {
                strVal = rotValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(rot_Attribute, strVal);
            }

            // flipH is written only when true, matching the reader's false default.
            if (flipHValue)
            {
                strVal = ST_OnOff.ToString(flipHValue);
                partManager.XmlWriteManager.WriteAttribute(flipH_Attribute, strVal);
            }

            // flipV follows the same rule.
            if (flipVValue)
            {
                strVal = ST_OnOff.ToString(flipVValue);
                partManager.XmlWriteManager.WriteAttribute(flipV_Attribute, strVal);
            }
        }

        #endregion // WriteXfrmElement

        #endregion // Type-specific Methods

        #region Member Variables

        // Singleton instance
        public static readonly DrawingMLMain Instance = new DrawingMLMain();

        #endregion // Member Variables

        #region Constants

        /// <summary>
        /// The charset value treated as the default: the text-font reader fills it in for a missing
        /// charset when resolving, and the text-font writer leaves charset out when it equals this
        /// value.
        /// </summary>
        public const sbyte Default_CT_TextFont_CharsetValue = 1;

        /// <summary>
        /// The prefix reported by NamespacePrefix and passed to every WriteStartElement call in
        /// this class.
        /// </summary>
        public const string _NamespacePrefix = "a";

        #region Elements

        /// <summary>
        /// Element-name constants join the strict namespace URI, a slash and the local name; the
        /// Write methods pass them as-is to WriteStartElement, whatever the document's conformance.
        /// </summary>
        public const string accent1 = NamespaceStrict + "/accent1";
        public const string accent2 = NamespaceStrict + "/accent2";
        public const string accent3 = NamespaceStrict + "/accent3";
        public const string accent4 = NamespaceStrict + "/accent4";
        public const string accent5 = NamespaceStrict + "/accent5";
        public const string accent6 = NamespaceStrict + "/accent6";
        /// <summary>
        /// The internal constants are visible only within this assembly; no method in this class
        /// writes these elements.
        /// </summary>
        internal const string ahPolar = NamespaceStrict + "/ahPolar";
        internal const string ahXY = NamespaceStrict + "/ahXY";
        /// <summary>
        /// alpha, alphaMod and alphaOff name three different value types: positive fixed
        /// percentage, positive percentage and fixed percentage.
        /// </summary>
        public const string alpha = NamespaceStrict + "/alpha";
        public const string alphaMod = NamespaceStrict + "/alphaMod";
        public const string alphaOff = NamespaceStrict + "/alphaOff";
        public const string arcTo = NamespaceStrict + "/arcTo";
        public const string avLst = NamespaceStrict + "/avLst";
        public const string blip = NamespaceStrict + "/blip";
        public const string blipFill = NamespaceStrict + "/blipFill";
        public const string blue = NamespaceStrict + "/blue";
        public const string blueMod = NamespaceStrict + "/blueMod";
        public const string blueOff = NamespaceStrict + "/blueOff";
        public const string bodyPr = NamespaceStrict + "/bodyPr";
        public const string chExt = NamespaceStrict + "/chExt";
        public const string chOff = NamespaceStrict + "/chOff";
        /// <summary>
        /// close, lnTo, moveTo and the other path names are declared here but have no read or write
        /// method in this class.
        /// </summary>
        public const string close = NamespaceStrict + "/close";
        public const string clrScheme = NamespaceStrict + "/clrScheme";
        public const string comp = NamespaceStrict + "/comp";
        public const string cs = NamespaceStrict + "/cs";
        public const string cubicBezTo = NamespaceStrict + "/cubicBezTo";
        public const string custClr = NamespaceStrict + "/custClr";
        public const string custClrLst = NamespaceStrict + "/custClrLst";
        public const string custGeom = NamespaceStrict + "/custGeom";
        /// <summary>
        /// dk1, dk2, lt1 and lt2 are written through WriteCT_ColorElement, like the accent slots.
        /// </summary>
        public const string dk1 = NamespaceStrict + "/dk1";
        public const string dk2 = NamespaceStrict + "/dk2";
        public const string ea = NamespaceStrict + "/ea";
        public const string effectRef = NamespaceStrict + "/effectRef";
        public const string ext = NamespaceStrict + "/ext";
        public const string extLst = NamespaceStrict + "/extLst";
        public const string extraClrScheme = NamespaceStrict + "/extraClrScheme";
        public const string extraClrSchemeLst = NamespaceStrict + "/extraClrSchemeLst";
        public const string fillRect = NamespaceStrict + "/fillRect";
        public const string fillRef = NamespaceStrict + "/fillRef";
        public const string fmtScheme = NamespaceStrict + "/fmtScheme";
        public const string folHlink = NamespaceStrict + "/folHlink";
        public const string font = NamespaceStrict + "/font";
        public const string fontRef = NamespaceStrict + "/fontRef";
        public const string fontScheme = NamespaceStrict + "/fontScheme";
        public const string gd = NamespaceStrict + "/gd";
        public const string graphic = NamespaceStrict + "/graphic";
        public const string graphicData = NamespaceStrict + "/graphicData";
        public const string graphicFrameLocks = NamespaceStrict + "/graphicFrameLocks";
        public const string gray = NamespaceStrict + "/gray";
        public const string green = NamespaceStrict + "/green";
        public const string greenMod = NamespaceStrict + "/greenMod";
        public const string greenOff = NamespaceStrict + "/greenOff";
        public const string grpFill = NamespaceStrict + "/grpFill";
        public const string headEnd = NamespaceStrict + "/headEnd";
        public const string hlink = NamespaceStrict + "/hlink";
        public const string hlinkClick = NamespaceStrict + "/hlinkClick";
        public const string hue = NamespaceStrict + "/hue";
        public const string hueMod = NamespaceStrict + "/hueMod";
        public const string hueOff = NamespaceStrict + "/hueOff";
        public const string inv = NamespaceStrict + "/inv";
        public const string latin = NamespaceStrict + "/latin";
        public const string ln = NamespaceStrict + "/ln";
        public const string lnRef = NamespaceStrict + "/lnRef";
        public const string lnTo = NamespaceStrict + "/lnTo";
        public const string lstStyle = NamespaceStrict + "/lstStyle";
        public const string lt1 = NamespaceStrict + "/lt1";
        public const string lt2 = NamespaceStrict + "/lt2";
        public const string lum = NamespaceStrict + "/lum";
        public const string lumMod = NamespaceStrict + "/lumMod";
        public const string lumOff = NamespaceStrict + "/lumOff";
        public const string majorFont = NamespaceStrict + "/majorFont";
        public const string minorFont = NamespaceStrict + "/minorFont";
        public const string moveTo = NamespaceStrict + "/moveTo";
        public const string noFill = NamespaceStrict + "/noFill";
        public const string objectDefaults = NamespaceStrict + "/objectDefaults";
        public const string off = NamespaceStrict + "/off";
        /// <summary>
        /// p and r are short local names; they are distinct from the attribute constants of similar
        /// spelling because element constants carry the strict namespace prefix.
        /// </summary>
        public const string p = NamespaceStrict + "/p";
        public const string picLocks = NamespaceStrict + "/picLocks";
        public const string pPr = NamespaceStrict + "/pPr";
        public const string prstClr = NamespaceStrict + "/prstClr";
        public const string prstGeom = NamespaceStrict + "/prstGeom";
        public const string pt = NamespaceStrict + "/pt";
        public const string quadBezTo = NamespaceStrict + "/quadBezTo";
        /// <summary>
        /// r is the run element name, not to be confused with r_Attribute, the right edge of a
        /// relative rectangle.
        /// </summary>
        public const string r = NamespaceStrict + "/r";
        public const string red = NamespaceStrict + "/red";
        public const string redMod = NamespaceStrict + "/redMod";
        public const string redOff = NamespaceStrict + "/redOff";
        public const string rPr = NamespaceStrict + "/rPr";
        public const string sat = NamespaceStrict + "/sat";
        public const string satMod = NamespaceStrict + "/satMod";
        public const string satOff = NamespaceStrict + "/satOff";
        public const string schemeClr = NamespaceStrict + "/schemeClr";
        public const string shade = NamespaceStrict + "/shade";
        public const string solidFill = NamespaceStrict + "/solidFill";
        public const string spLocks = NamespaceStrict + "/spLocks";
        public const string srcRect = NamespaceStrict + "/srcRect";
        public const string srgbClr = NamespaceStrict + "/srgbClr";
        public const string stretch = NamespaceStrict + "/stretch";
        public const string sysClr = NamespaceStrict + "/sysClr";
        /// <summary>
        /// t is the text element name; t_Attribute is the unqualified top edge of a relative
        /// rectangle.
        /// </summary>
        public const string t = NamespaceStrict + "/t";
        public const string tailEnd = NamespaceStrict + "/tailEnd";
        public const string theme = NamespaceStrict + "/theme";
        public const string themeElements = NamespaceStrict + "/themeElements";
        public const string themeManager = NamespaceStrict + "/themeManager";
        public const string tint = NamespaceStrict + "/tint";
        public const string xfrm = NamespaceStrict + "/xfrm";

        #endregion // Elements

        #region BodyPr children

        /// <summary>
        /// Child element names of bodyPr that the bodyPr reader and writer here do not handle.
        /// </summary>
        internal const string noAutofit = NamespaceStrict + "/noAutofit";
        internal const string normAutofit = NamespaceStrict + "/normAutofit";
        internal const string prstTxWarp = NamespaceStrict + "/prstTxWarp";
        internal const string scene3d = NamespaceStrict + "/scene3d";
        internal const string sp3d = NamespaceStrict + "/sp3d";
        internal const string spAutoFit = NamespaceStrict + "/spAutoFit";

        #endregion // BodyPr children

        #region 3D

        /// <summary>
        /// Element names for 3D scene and shape content, strict-qualified like the rest.
        /// </summary>
        internal const string backdrop = NamespaceStrict + "/backdrop";
        internal const string bevelB = NamespaceStrict + "/bevelB";
        internal const string bevelT = NamespaceStrict + "/bevelT";
        internal const string camera = NamespaceStrict + "/camera";
        internal const string lightRig = NamespaceStrict + "/lightRig";
        internal const string outerShdw = NamespaceStrict + "/outerShdw";
        internal const string anchor = NamespaceStrict + "/anchor";
        internal const string norm = NamespaceStrict + "/norm";
        internal const string up = NamespaceStrict + "/up";
        internal const string rot = NamespaceStrict + "/rot";
        internal const string contourClr = NamespaceStrict + "/contourClr";
        internal const string extrusionClr = NamespaceStrict + "/extrusionClr";

        #endregion // 3D

        #region Colors and fills

        /// <summary>
        /// Additional color, fill and underline element names.
        /// </summary>
        internal const string hslClr = NamespaceStrict + "/hslClr";
        internal const string scrgbClr = NamespaceStrict + "/scrgbClr";
        internal const string gamma = NamespaceStrict + "/gamma";
        internal const string invGamma = NamespaceStrict + "/invGamma";
        internal const string effectDag = NamespaceStrict + "/effectDag";
        internal const string effectLst = NamespaceStrict + "/effectLst";
        internal const string gradFill = NamespaceStrict + "/gradFill";
        internal const string highlight = NamespaceStrict + "/highlight";
        internal const string hlinkMouseOver = NamespaceStrict + "/hlinkMouseOver";
        internal const string pattFill = NamespaceStrict + "/pattFill";
        internal const string sym = NamespaceStrict + "/sym";
        internal const string uFill = NamespaceStrict + "/uFill";
        internal const string uFillTx = NamespaceStrict + "/uFillTx";
        internal const string uLn = NamespaceStrict + "/uLn";
        internal const string uLnTx = NamespaceStrict + "/uLnTx";

        #endregion // Colors and fills

        #region BlipEffectContainerGroup

        /// <summary>
        /// Image effect element names, all internal.
        /// </summary>
        internal const string alphaBiLevel = NamespaceStrict + "/alphaBiLevel";
        internal const string alphaCeiling = NamespaceStrict + "/alphaCeiling";
        internal const string alphaFloor = NamespaceStrict + "/alphaFloor";
        internal const string alphaInv = NamespaceStrict + "/alphaInv";
        internal const string alphaModFix = NamespaceStrict + "/alphaModFix";
        internal const string alphaRepl = NamespaceStrict + "/alphaRepl";
        internal const string alphaOutset = NamespaceStrict + "/alphaOutset";
        internal const string blend = NamespaceStrict + "/blend";
        internal const string tile = NamespaceStrict + "/tile";
        internal const string biLevel = NamespaceStrict + "/biLevel";
        internal const string blur = NamespaceStrict + "/blur";
        internal const string clrChange = NamespaceStrict + "/clrChange";
        internal const string clrRepl = NamespaceStrict + "/clrRepl";
        internal const string duotone = NamespaceStrict + "/duotone";
        internal const string effect = NamespaceStrict + "/effect";
        internal const string fill = NamespaceStrict + "/fill";
        internal const string fillOverlay = NamespaceStrict + "/fillOverlay";
        internal const string grayscl = NamespaceStrict + "/grayscl";
        internal const string hsl = NamespaceStrict + "/hsl";
        internal const string clrFrom = NamespaceStrict + "/clrFrom";
        internal const string clrTo = NamespaceStrict + "/clrTo";
        internal const string glow = NamespaceStrict + "/glow";
        internal const string innerShdw = NamespaceStrict + "/innerShdw";
        internal const string prstShdw = NamespaceStrict + "/prstShdw";
        internal const string reflection = NamespaceStrict + "/reflection";
        internal const string softEdge = NamespaceStrict + "/softEdge";

        #endregion // BlipEffectContainerGroup

        #region Gradients and lines

        /// <summary>
        /// Gradient, pattern and line-join element names.
        /// </summary>
        internal const string gsLst = NamespaceStrict + "/gsLst";
        internal const string lin = NamespaceStrict + "/lin";
        internal const string path = NamespaceStrict + "/path";
        internal const string tileRect = NamespaceStrict + "/tileRect";
        internal const string gs = NamespaceStrict + "/gs";
        internal const string snd = NamespaceStrict + "/snd";
        internal const string bevel = NamespaceStrict + "/bevel";
        internal const string custDash = NamespaceStrict + "/custDash";
        internal const string prstDash = NamespaceStrict + "/prstDash";
        internal const string miter = NamespaceStrict + "/miter";
        internal const string round = NamespaceStrict + "/round";
        internal const string ds = NamespaceStrict + "/ds";
        internal const string bgClr = NamespaceStrict + "/bgClr";
        internal const string fgClr = NamespaceStrict + "/fgClr";

        #endregion // Gradients and lines

        #region Custom geometry

        /// <summary>
        /// Custom geometry list and connection element names.
        /// </summary>
        internal const string ahLst = NamespaceStrict + "/ahLst";
        internal const string cxnLst = NamespaceStrict + "/cxnLst";
        internal const string gdLst = NamespaceStrict + "/gdLst";
        internal const string pathLst = NamespaceStrict + "/pathLst";
        internal const string rect = NamespaceStrict + "/rect";
        internal const string cxn = NamespaceStrict + "/cxn";
        internal const string pos = NamespaceStrict + "/pos";
        internal const string flatTx = NamespaceStrict + "/flatTx";

        #endregion // Custom geometry

        #region Format scheme

        /// <summary>
        /// Format scheme list and style element names.
        /// </summary>
        internal const string bgFillStyleLst = NamespaceStrict + "/bgFillStyleLst";
        internal const string effectStyleLst = NamespaceStrict + "/effectStyleLst";
        internal const string fillStyleLst = NamespaceStrict + "/fillStyleLst";
        internal const string lnStyleLst = NamespaceStrict + "/lnStyleLst";
        internal const string cont = NamespaceStrict + "/cont";
        internal const string fillToRect = NamespaceStrict + "/fillToRect";
        internal const string effectStyle = NamespaceStrict + "/effectStyle";
        internal const string relOff = NamespaceStrict + "/relOff";

        #endregion // Format scheme

        #region Text

        /// <summary>
        /// Paragraph-level and bullet element names for text; defPPr and lvl1pPr through lvl9pPr
        /// name the per-level paragraph properties.
        /// </summary>
        internal const string defPPr = NamespaceStrict + "/defPPr";
        internal const string lvl1pPr = NamespaceStrict + "/lvl1pPr";
        internal const string lvl2pPr = NamespaceStrict + "/lvl2pPr";
        internal const string lvl3pPr = NamespaceStrict + "/lvl3pPr";
        internal const string lvl4pPr = NamespaceStrict + "/lvl4pPr";
        internal const string lvl5pPr = NamespaceStrict + "/lvl5pPr";
        internal const string lvl6pPr = NamespaceStrict + "/lvl6pPr";
        internal const string lvl7pPr = NamespaceStrict + "/lvl7pPr";
        internal const string lvl8pPr = NamespaceStrict + "/lvl8pPr";
        internal const string lvl9pPr = NamespaceStrict + "/lvl9pPr";
        internal const string lnSpc = NamespaceStrict + "/lnSpc";
        internal const string spcAft = NamespaceStrict + "/spcAft";
        internal const string spcBef = NamespaceStrict + "/spcBef";
        internal const string spcPct = NamespaceStrict + "/spcPct";
        internal const string spcPts = NamespaceStrict + "/spcPts";
        internal const string buClr = NamespaceStrict + "/buClr";
        internal const string buClrTx = NamespaceStrict + "/buClrTx";
        internal const string buFont = NamespaceStrict + "/buFont";
        internal const string buFontTx = NamespaceStrict + "/buFontTx";
        internal const string buSzPct = NamespaceStrict + "/buSzPct";
        internal const string buSzPts = NamespaceStrict + "/buSzPts";
        internal const string buSzTx = NamespaceStrict + "/buSzTx";
        internal const string buAutoNum = NamespaceStrict + "/buAutoNum";
        internal const string buNone = NamespaceStrict + "/buNone";
        internal const string buBlip = NamespaceStrict + "/buBlip";
        internal const string buChar = NamespaceStrict + "/buChar";
        internal const string defRPr = NamespaceStrict + "/defRPr";
        internal const string tab = NamespaceStrict + "/tab";
        internal const string br = NamespaceStrict + "/br";
        internal const string fld = NamespaceStrict + "/fld";
        internal const string endParaRPr = NamespaceStrict + "/endParaRPr";
        internal const string tabLst = NamespaceStrict + "/tabLst";

        #endregion // Text

        #region Attributes

        /// <summary>
        /// Attribute constants are bare local names, not namespace-qualified: every reader compares
        /// the normalized attribute name against these strings, so an unprefixed attribute must
        /// normalize to just its local name for a case to match.
        /// </summary>
        public const string action_Attribute = "action";
        public const string algn_Attribute = "algn";
        public const string altLang_Attribute = "altLang";
        public const string anchor_Attribute = "anchor";
        public const string anchorCtr_Attribute = "anchorCtr";
        /// <summary>
        /// b is both bold in rPr and the bottom edge in a relative rectangle; the same constant
        /// serves both because matching is per element method.
        /// </summary>
        public const string b_Attribute = "b";
        public const string baseline_Attribute = "baseline";
        public const string bIns_Attribute = "bIns";
        public const string bmk_Attribute = "bmk";
        public const string bwMode_Attribute = "bwMode";
        public const string cap_Attribute = "cap";
        public const string charset_Attribute = "charset";
        public const string cmpd_Attribute = "cmpd";
        public const string compatLnSpc_Attribute = "compatLnSpc";
        public const string cstate_Attribute = "cstate";
        public const string cx_Attribute = "cx";
        public const string cy_Attribute = "cy";
        public const string defTabSz_Attribute = "defTabSz";
        public const string descr_Attribute = "descr";
        public const string dirty_Attribute = "dirty";
        public const string dpi_Attribute = "dpi";
        public const string eaLnBrk_Attribute = "eaLnBrk";
        public const string endSnd_Attribute = "endSnd";
        public const string err_Attribute = "err";
        public const string flipH_Attribute = "flipH";
        public const string flipV_Attribute = "flipV";
        public const string fmla_Attribute = "fmla";
        public const string fontAlgn_Attribute = "fontAlgn";
        public const string forceAA_Attribute = "forceAA";
        public const string fromWordArt_Attribute = "fromWordArt";
        public const string hangingPunct_Attribute = "hangingPunct";
        public const string hidden_Attribute = "hidden";
        public const string highlightClick_Attribute = "highlightClick";
        public const string history_Attribute = "history";
        public const string horzOverflow_Attribute = "horzOverflow";
        public const string hR_Attribute = "hR";
        public const string i_Attribute = "i";
        public const string id_Attribute = "id";
        /// <summary>
        /// idx is shared by the style-matrix references, where it is a uint, and by fontRef, where
        /// it is an enum.
        /// </summary>
        public const string idx_Attribute = "idx";
        public const string indent_Attribute = "indent";
        public const string invalidUrl_Attribute = "invalidUrl";
        public const string kern_Attribute = "kern";
        public const string kumimoji_Attribute = "kumimoji";
        public const string kx_Attribute = "kx";
        public const string ky_Attribute = "ky";
        /// <summary>
        /// l, t, r and b name the four sides read by the relative-rectangle helper.
        /// </summary>
        public const string l_Attribute = "l";
        public const string lang_Attribute = "lang";
        public const string lastClr_Attribute = "lastClr";
        public const string latinLnBrk_Attribute = "latinLnBrk";
        public const string len_Attribute = "len";
        public const string lIns_Attribute = "lIns";
        public const string lvl_Attribute = "lvl";
        public const string marL_Attribute = "marL";
        public const string marR_Attribute = "marR";
        public const string name_Attribute = "name";
        public const string noAdjustHandles_Attribute = "noAdjustHandles";
        public const string noChangeArrowheads_Attribute = "noChangeArrowheads";
        public const string noChangeAspect_Attribute = "noChangeAspect";
        public const string noChangeShapeType_Attribute = "noChangeShapeType";
        public const string noCrop_Attribute = "noCrop";
        public const string noDrilldown_Attribute = "noDrilldown";
        public const string noEditPoints_Attribute = "noEditPoints";
        public const string noGrp_Attribute = "noGrp";
        public const string noMove_Attribute = "noMove";
        public const string noProof_Attribute = "noProof";
        public const string noResize_Attribute = "noResize";
        public const string normalizeH_Attribute = "normalizeH";
        public const string noRot_Attribute = "noRot";
        public const string noSelect_Attribute = "noSelect";
        public const string noTextEdit_Attribute = "noTextEdit";
        public const string numCol_Attribute = "numCol";
        public const string panose_Attribute = "panose";
        public const string pitchFamily_Attribute = "pitchFamily";
        public const string prst_Attribute = "prst";
        /// <summary>
        /// r_Attribute names the right edge of a relative rectangle and is unrelated to the r run
        /// element constant.
        /// </summary>
        public const string r_Attribute = "r";
        public const string rIns_Attribute = "rIns";
        public const string rot_Attribute = "rot";
        public const string rotWithShape_Attribute = "rotWithShape";
        public const string rtl_Attribute = "rtl";
        public const string rtlCol_Attribute = "rtlCol";
        public const string script_Attribute = "script";
        public const string smtClean_Attribute = "smtClean";
        public const string smtId_Attribute = "smtId";
        public const string spc_Attribute = "spc";
        public const string spcCol_Attribute = "spcCol";
        public const string spcFirstLastPara_Attribute = "spcFirstLastPara";
        public const string stAng_Attribute = "stAng";
        public const string strike_Attribute = "strike";
        public const string swAng_Attribute = "swAng";
        public const string sx_Attribute = "sx";
        public const string sy_Attribute = "sy";
        public const string sz_Attribute = "sz";
        /// <summary>
        /// t_Attribute is also the top anchoring enum value's name in bodyPr, but here it is only
        /// used as the rectangle's top edge attribute.
        /// </summary>
        public const string t_Attribute = "t";
        public const string tgtFrame_Attribute = "tgtFrame";
        public const string tIns_Attribute = "tIns";
        public const string title_Attribute = "title";
        public const string tooltip_Attribute = "tooltip";
        public const string tx_Attribute = "tx";
        public const string ty_Attribute = "ty";
        public const string type_Attribute = "type";
        public const string typeface_Attribute = "typeface";
        public const string u_Attribute = "u";
        public const string upright_Attribute = "upright";
        public const string uri_Attribute = "uri";
        /// <summary>
        /// val is the attribute read by every val-only helper and by prstClr, schemeClr, srgbClr
        /// and sysClr.
        /// </summary>
        public const string val_Attribute = "val";
        public const string vert_Attribute = "vert";
        public const string vertOverflow_Attribute = "vertOverflow";
        /// <summary>
        /// w is read as line width in ln and as line-end width in headEnd and tailEnd, with
        /// different value types.
        /// </summary>
        public const string w_Attribute = "w";
        public const string wR_Attribute = "wR";
        public const string wrap_Attribute = "wrap";
        public const string x_Attribute = "x";
        public const string y_Attribute = "y";

        #endregion // Attributes

        #endregion // Constants
    } // DrawingMLMain
}
