using System;
using System.Diagnostics;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    /// <summary>
    /// An XmlNamespaceDefinition for the Word main WordProcessingML namespace.
    /// </summary>
    /// <seealso cref="WordProcessingMLMain.Instance"/>
    internal sealed partial class WordProcessingMLMain : XmlNamespaceDefinitionBase
    {
        #region Methods       

        #region WriteBasedOnElement
        /// <summary>
        /// Outputs the <c>basedOn</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">The element value.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="valValue"/> or <paramref name="partManager"/> parameter
        /// is <b>null</b> (<b>Nothing</b> in Visual Basic).
        /// </exception>
        public static void WriteBasedOnElement(XmlPartManagerBase partManager, String valValue)
        {
            // basedOn is written as a plain string element through the shared helper under the
            // RawInfo name.
            WriteCT_StringElement(partManager, RawInfo.basedOn, valValue);
        }

        #endregion //WriteBasedOnElement

        #region ReadBdrElement 

        /// <summary>
        /// Reads the <c>bdr</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadBdrElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // true makes the shared border reader check that the current element really is bdr.
            ReadCT_BorderElement(
                partManager,
                WordRawInfo.bdr,
                out valValue,
                out colorValue,
                out themeColorValue,
                out themeTintValue,
                out themeShadeValue,
                out szValue,
                out spaceValue,
                out shadowValue,
                out frameValue,
                true);
        }
        #endregion //ReadBdrElement

        #region WriteBdrElement
        /// <summary>
        /// Writes the <c>bdr</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteBdrElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            // Null optional values are handed to the shared writer as they are; only valValue is
            // always given.
            WriteCT_BorderElement(
                partManager,
                WordRawInfo.bdr,
                valValue,
                colorValue,
                themeColorValue,
                themeTintValue,
                themeShadeValue,
                szValue,
                spaceValue,
                shadowValue,
                frameValue);
        }
        #endregion //WriteBdrElement

        #region ReadBCsElement
        /// <summary>
        /// Reads the <c>bCs</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the control characters are formatted in bold.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void ReadBCsElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // All on/off readers share ReadCT_OnOffElement, so bCs is read as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.bCs, out valValue);
        }

        #endregion //ReadBCsElement

        #region WriteBCsElement
        /// <summary>
        /// Writes the <c>bCs</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the control characters are formatted in bold.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void WriteBCsElement(XmlPartManagerBase partManager, bool valValue)
        {
            // The bool is handed to the shared on/off writer, which decides how it appears in the
            // XML.
            WriteCT_OnOffElement(partManager, WordRawInfo.bCs, valValue);
        }

        #endregion //WriteBCsElement

        #region ReadBElement
        /// <summary>
        /// Reads the <c>b</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are formatted in bold.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void ReadBElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // b is read with the same shared on/off rule as the other toggle elements.
            ReadCT_OnOffElement(partManager, WordRawInfo.b, out valValue);
        }

        #endregion //ReadBElement

        #region WriteBElement
        /// <summary>
        /// Writes the <c>b</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are formatted in bold.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void WriteBElement(XmlPartManagerBase partManager, bool valValue)
        {
            WriteCT_OnOffElement(partManager, WordRawInfo.b, valValue);
        }

        #endregion //WriteBElement

        #region ReadBetweenElement

        /// <summary>
        /// Reads the <c>between</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadBetweenElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // The between border is read with the element name check turned on.
            ReadCT_BorderElement(
                partManager,
                WordRawInfo.between,
                out valValue,
                out colorValue,
                out themeColorValue,
                out themeTintValue,
                out themeShadeValue,
                out szValue,
                out spaceValue,
                out shadowValue,
                out frameValue,
                true);
        }
        #endregion //ReadBetweenElement

        #region WriteBetweenElement
        /// <summary>
        /// Writes the <c>between</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteBetweenElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            WriteCT_BorderElement(
                partManager,
                WordRawInfo.between,
                valValue,
                colorValue,
                themeColorValue,
                themeTintValue,
                themeShadeValue,
                szValue,
                spaceValue,
                shadowValue,
                frameValue);
        }
        #endregion //WriteBetweenElement

        #region ReadBidiElement
        /// <summary>
        /// Reads the <c>bidi</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are text is right-to-left.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void ReadBidiElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // bidi is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.bidi, out valValue);
        }

        #endregion //ReadBidiElement

        #region WriteBidiElement
        /// <summary>
        /// Writes the <c>bidi</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are text is right-to-left.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void WriteBidiElement(XmlPartManagerBase partManager, bool valValue)
        {
            // bidi is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.bidi, valValue);
        }

        #endregion //WriteBidiElement

        #region ReadBidiVisualElement
        /// <summary>
        /// Reads the <c>bidiVisual</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the table columns are in right-to-left order.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void ReadBidiVisualElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // bidiVisual is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.bidiVisual, out valValue);
        }
        #endregion //ReadBidiVisualElement

        #region WriteBidVisualElement
        /// <summary>
        /// Writes the <c>bidiVisual</c> element with the specified value.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the table columns are in right-to-left order.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void WriteBidVisualElement(XmlPartManagerBase partManager, bool valValue)
        {
            // The method name drops a letter, but the element written is bidiVisual.
            WriteCT_OnOffElement(partManager, WordRawInfo.bidiVisual, valValue);
        }
        #endregion //WriteBidVisualElement

        #region ReadBodyElement
        /// <overloads>ReadBodyElement</overloads>
        /// <summary>
        /// Reads the <b>body </b>element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Body"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        [Conditional("DEBUG")]
        public static void ReadBodyElement(XmlPartManagerBase partManager)
        {
            // Under the Conditional attribute, calls to this method are left out of builds without
            // DEBUG; the loop only resolves attribute names and keeps nothing.
            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion //ReadBodyElement

        #region WriteBodyElement
        /// <overloads>WriteBodyElement</overloads>
        /// <summary>
        /// Outputs the <b>body </b>element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Body"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void WriteBodyElement(XmlPartManagerBase partManager)
        {
            // Only the start tag is written, with the "w" prefix; the caller writes the children
            // and closes the body.
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.body, "w");
        }
        #endregion //WriteBodyElement

        #region ReadBottomElement
        /// <overloads>ReadBottomElement</overloads>
        /// <summary>
        /// Reads the <c>bottom</c> element with measurements.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="wValue">Specifies that this value is measured in fiftieths of a percent.</param>
        /// <param name="typeValue">Specifies what unit of measure this value is in.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TblWidth"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadBottomElement(XmlPartManagerBase partManager, out ST_MeasurementOrPercent wValue, out ST_TblWidth typeValue)
        {
            // The name check is always on here, unlike ReadEndElement, which lets the caller turn
            // it off.
            ReadCT_TblWidthElement(partManager, WordRawInfo.bottom, out wValue, out typeValue, true);
        }

        #endregion //ReadBottomElement

        #region WriteBottomElement
        /// <overloads>WriteBottomElement</overloads>
        /// <summary>
        /// Writes the <c>bottom</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="wValue">Specifies that this value is measured in fiftieths of a percent.</param>
        /// <param name="typeValue">Specifies what unit of measure this value is in.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TblWidth"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteBottomElement(XmlPartManagerBase partManager, ST_MeasurementOrPercent wValue, ST_TblWidth typeValue)
        {
            // Width and type are handed to the shared table width writer under the bottom name.
            WriteCT_TblWidthElement(partManager, WordRawInfo.bottom, wValue, typeValue);
        }

        #endregion //WriteBottomElement

        #region ReadBottomElement
        /// <overloads>ReadBottomElement</overloads>
        /// <summary>
        /// Reads the <c>bottom</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadBottomElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue)
        {
            // This overload reads a border; the other ReadBottomElement reads a table width with
            // the same element name, so the caller has to know which kind it holds.
            ReadCT_BorderElement(
                partManager,
                WordRawInfo.bottom,
                out valValue,
                out colorValue,
                out themeColorValue,
                out themeTintValue,
                out themeShadeValue,
                out szValue,
                out spaceValue,
                out shadowValue,
                out frameValue,
                true);
        }

        #endregion //ReadBottomElement

        #region WriteBottomElement
        /// <overloads>WriteBottomElement</overloads>
        /// <summary>
        /// Writes the <c>bottom</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteBottomElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            // This is the border form of bottom; the other WriteBottomElement writes a table width
            // under the same name.
            WriteCT_BorderElement(
                partManager,
                WordRawInfo.bottom,
                valValue,
                colorValue,
                themeColorValue,
                themeTintValue,
                themeShadeValue,
                szValue,
                spaceValue,
                shadowValue,
                frameValue);
        }

        #endregion //WriteBottomElement

        #region ReadBrElement
        /// <summary>
        /// Reads the <c>br</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="typeValue">The type of the break.</param>
        /// <param name="clearValue">The location at which text restarts after a text wrapping break.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Br"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadBrElement(XmlPartManagerBase partManager, out ST_BrType typeValue, out ST_BrClear clearValue)
        {
            // A br element with no type attribute is read as a text wrapping break, and one with
            // no clear attribute as clear none.
            typeValue = ST_BrType.textWrapping;
            clearValue = ST_BrClear.none;

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrName)
                {
                    // type - Type
                    case RawInfo.type:
                        // The value already set is passed as the fallback, so an unrecognised type
                        // string keeps the text wrapping default.
                        typeValue = ParseAttributeEnumValue<ST_BrType>(attrVal.Value, typeValue);
                        break;

                    //clear - Clear
                    case RawInfo.clear:
                        // An unrecognised clear string keeps the value already set, which is none
                        // unless an earlier clear attribute changed it.
                        clearValue = ParseAttributeEnumValue<ST_BrClear>(attrVal.Value, clearValue);
                        break;
                }
            }
        }
        #endregion //ReadBrElement

        #region WriteBrElement
        /// <summary>
        /// Writes the <c>br</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="typeValue">The type of the break.</param>
        /// <param name="clearValue">The location at which text restarts after a text wrapping break.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Br"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteBrElement(XmlPartManagerBase partManager, ST_BrType typeValue, ST_BrClear clearValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.br, "w");
            // textWrapping is passed as the default for the type attribute, and none for the clear
            // attribute two lines below; the same defaults are used when reading.
            String attributeValue = GetEnumAttributeString<ST_BrType>(typeValue, ST_BrType.textWrapping, false);
            // Both attributes are handed to WriteAttribute, but the start element is not closed
            // here; the caller must close the br element.
            partManager.XmlWriteManager.WriteAttribute(RawInfo.type, attributeValue);
            attributeValue = GetEnumAttributeString<ST_BrClear>(clearValue, ST_BrClear.none, false);
            partManager.XmlWriteManager.WriteAttribute(RawInfo.clear, attributeValue);
        }
        #endregion //WriteBrElement

        #region ReadCantSplitElement
        /// <summary>
        /// Reads the <c>cantSplit</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">If a table row has its <c>cantSplit</c> property specified, no part of the row is allowed to break across a page.</param>
        public static void ReadCantSplitElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // cantSplit is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.cantSplit, out valValue);
        }
        #endregion //ReadCantSplitElement

        #region WriteCantSplitElement
        /// <summary>
        /// Writes the <c>cantSplit</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">If a table row has its <c>cantSplit</c> property specified, no part of the row is allowed to break across a page.</param>
        public static void WriteCantSplitElement(XmlPartManagerBase partManager, bool valValue)
        {
            // cantSplit is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.cantSplit, valValue);
        }
        #endregion //WriteCantSplitElement

        #region ReadCapsElement
        /// <summary>
        /// Reads the <c>caps</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are displayed capitalized.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadCapsElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // caps is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.caps, out valValue);
        }
        #endregion //ReadCapsElement

        #region WriteCapsElement
        /// <summary>
        /// Writes the <c>caps</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are displayed capitalized.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteCapsElement(XmlPartManagerBase partManager, bool valValue)
        {
            // caps is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.caps, valValue);
        }
        #endregion //WriteCapsElement


        #region ReadColorElement
        /// <overloads>ReadColorElement</overloads>
        /// <summary>
        /// Reads the <c>color</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">The <c>val</c> attribute, contaning a hexidemical color value if present.</param>
        /// <param name="themeColorValue">The <c>themeColor</c> attribute, contaning the color according to the current theme.</param>
        /// <param name="themeTintValue">The <c>themeTint</c> attribute, conatining a value by which the color was tinted.</param>
        /// <param name="themeShadeValue">The <c>themeShade</c> attribute, contaning a value by which the color was shaded.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Color"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadColorElement(XmlPartManagerBase partManager, out ST_HexColor? valValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue)
        {
            // Every colour attribute starts out as null, so the caller can tell an attribute that
            // is missing apart from one that holds a value.
            valValue = default(ST_HexColor?);
            themeColorValue = default(ST_ThemeColor?);
            themeTintValue = default(ST_UcharHexNumber?);
            themeShadeValue = default(ST_UcharHexNumber?);

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrName)
                {
                    // val - Color Value 
                    case RawInfo.val:
                        // This parse is not guarded, so a malformed val string fails the read
                        // here; the theme enum below falls back to none instead.
                        valValue = ST_HexColor.Parse(attrVal.Value);
                        break;

                    // themeColor - Theme Color 
                    case RawInfo.themeColor:
                        // An unrecognised themeColor string becomes ST_ThemeColor.none, which is a
                        // real value, not null; only a missing attribute leaves the result null.
                        themeColorValue = ParseAttributeEnumValue<ST_ThemeColor>(attrVal.Value, ST_ThemeColor.none);
                        break;

                    //themeTint 
                    case RawInfo.themeTint:
                        // themeTint and themeShade use the same hex parser, so a malformed value
                        // in either fails the read just as val does.
                        themeTintValue = ST_UcharHexNumber.Parse(attrVal.Value);
                        break;

                    //themeShade 
                    case RawInfo.themeShade:
                        themeShadeValue = ST_UcharHexNumber.Parse(attrVal.Value);
                        break;
                }
            }
        }
        #endregion //ReadColorElement

        #region WriteColorElement
        /// <overloads>WriteColorElement</overloads>
        /// <summary>
        /// Writes the <c>color</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">The <c>val</c> attribute, contaning a hexidemical color value if set.</param>
        /// <param name="themeColorValue">The <c>themeColor</c> attribute, containing the color according to the current theme.</param>
        /// <param name="themeTintValue">The <c>themeTint</c> attribute, conatining a value by which the color was tinted.</param>
        /// <param name="themeShadeValue">The <c>themeShade</c> attribute, contaning a value by which the color was shaded.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Color"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteColorElement(XmlPartManagerBase partManager, ST_HexColor? valValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue)
        {
            // Each attribute is written only when its nullable value is set, so a colour element
            // with every value null goes out with no attributes at all.
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.color, "w");
            String attributeValue;

            // val - Color Value 
            if (valValue.HasValue)
            {
                // ToString on the nullable gives the text of the wrapped ST_HexColor, because
                // HasValue has already been checked.
                attributeValue = valValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(RawInfo.val, attributeValue);
            }

            // themeColor - Theme Color 
            if (themeColorValue.HasValue)
            {
                // The enum value is turned into its attribute string, and the attribute is written
                // under WordRawInfo.themeColor, while the reader matches RawInfo.themeColor.
                attributeValue = GetEnumAttributeString(themeColorValue.GetValueOrDefault());
                partManager.XmlWriteManager.WriteAttribute(WordRawInfo.themeColor, attributeValue);
            }

            //themeTint 
            if (themeTintValue.HasValue)
            {
                // Tint and shade are written from ToString on the wrapped ST_UcharHexNumber, the
                // same form that ST_UcharHexNumber.Parse reads back.
                attributeValue = themeTintValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordRawInfo.themeTint, attributeValue);
            }

            //themeShade 
            if (themeShadeValue.HasValue)
            {
                attributeValue = themeShadeValue.ToString();
                partManager.XmlWriteManager.WriteAttribute(WordRawInfo.themeShade, attributeValue);
            }
        }
        #endregion //WriteColorElement

        #region ReadContextualSpacingElement
        /// <summary>
        /// Reads the <c>contextualSpacing</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether to ignore the spacing defined in the style above or below this paragraph.</param>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadContextualSpacingElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // contextualSpacing is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.contextualSpacing, out valValue);
        }
        #endregion //ReadContextualSpacingElement

        #region WriteContextualSpacingElement
        /// <summary>
        /// Writes the <c>contextualSpacing</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether to ignore the spacing defined in the style above or below this paragraph.</param>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void WriteContextualSpacingElement(XmlPartManagerBase partManager, bool valValue)
        {
            // contextualSpacing is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.contextualSpacing, valValue);
        }
        #endregion //WriteContextualSpacingElement

        #region ReadCsElement
        /// <summary>
        /// Reads the <c>cs</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the contents should use complex script properties.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void ReadCsElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // cs is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.cs, out valValue);
        }
        #endregion //ReadCsElement

        #region WriteCsElement
        /// <summary>
        /// Writes the <c>cs</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the contents should use complex script properties.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        public static void WriteCsElement(XmlPartManagerBase partManager, bool valValue)
        {
            // cs is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.cs, valValue);
        }
        #endregion //WriteCsElement

        #region ReadDefaultTabStopElement
        /// <summary>
        /// Reads the <c>defaultTabStop</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies the amount the tab stop is offset by.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TwipsMeasure"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadDefaultTabStopElement(XmlPartManagerBase partManager, out ST_TwipsMeasure valValue)
        {
            // A defaultTabStop element with no val attribute yields default(ST_TwipsMeasure), and
            // no error is raised.
            valValue = default(ST_TwipsMeasure);

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                // Only val is looked at; every other attribute on the element is skipped.
                if (attrName == RawInfo.val)
                {
                    // When val appears more than once, the last one wins, because each match
                    // overwrites the value.
                    valValue = ST_TwipsMeasure.Parse(attrVal.Value);
                }
            }
        }

        #endregion //ReadDefaultTabStopElement

        #region WriteDefaultTabStopElement

        /// <summary>
        /// Writes the <c>defaultTabStop</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies the amount the tab stop is offset by.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TwipsMeasure"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteDefaultTabStopElement(XmlPartManagerBase partManager, ST_TwipsMeasure valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.defaultTabStop, "w");
            // The twips value is always written as the val attribute; there is no default that
            // would leave it out.
            String attributeValue = valValue.ToString();
            partManager.XmlWriteManager.WriteAttribute(RawInfo.val, attributeValue);
        }

        #endregion //WriteDefaultTabStopElement

        #region ReadDocDefaultsElement
        /// <overloads>ReadDocDefaultsElement</overloads>
        /// <summary>
        /// Reads the <c>docDefaults</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_DocDefaults"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        [Conditional("DEBUG")]
        public static void ReadDocDefaultsElement(XmlPartManagerBase partManager)
        {
            // This walk over the attributes runs only in DEBUG builds and has no effect on the
            // output or on the caller.
            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion //ReadDocDefaultsElement

        #region WriteDocDefaultsElement
        /// <overloads>WriteDocDefaultsElement</overloads>
        /// <summary>
        /// Outputs the <c>docDefaults</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_DocDefaults"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteDocDefaultsElement(XmlPartManagerBase partManager)
        {
            // Only the start tag is written; the caller writes the default properties inside it
            // and ends the element.
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.docDefaults, "w");
        }
        #endregion //WriteDocDefaultsElement

        #region ReadDocumentElement
        /// <overloads>ReadDocumentElement</overloads>
        /// <summary>
        /// Reads the <b>document </b>element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="conformanceValue">Referenced xml namespace declaration that is used
        /// when validating this document's content.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Document"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadDocumentElement(XmlPartManagerBase partManager, out ST_ConformanceClass conformanceValue)
        {
            // A document element with no conformance attribute is read as transitional, which
            // matches the default value of WriteDocumentElement.
            conformanceValue = ST_ConformanceClass.transitional;

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrName)
                {
                    // conformance - Conformance Class 
                    case RawInfo.conformance:
                        // The current value is passed as the fallback, so an unrecognised
                        // conformance string leaves the result at transitional and does not throw.
                        conformanceValue = ParseAttributeEnumValue<ST_ConformanceClass>(attrVal.Value, conformanceValue);
                        break;
                }
            }
        }
        #endregion //ReadDocumentElement

        #region WriteDocumentElement
        /// <overloads>WriteDocumentElement</overloads>
        /// <summary>
        /// Outputs the <b>document </b>element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="conformanceValue">
        /// Referenced xml namespace declaration that is used when validating this document's
        /// content.
        /// </param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Document"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteDocumentElement(XmlPartManagerBase partManager, ST_ConformanceClass conformanceValue = ST_ConformanceClass.transitional)
        {
            // The root is written with the "w" prefix, the same prefix used by every element
            // written in this class.
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.document, "w");
            // The namespace declarations are written right after the start element and before any
            // attribute, so they land on the root and cover every prefixed element written below
            // it.
            partManager.XmlWriteManager.WriteNamespaceDeclaration(
                    WordProcessingMLMain.Instance, false);

            partManager.XmlWriteManager.WriteNamespaceDeclaration(
                    OfficeDocumentRelationships.Instance, false);

            partManager.XmlWriteManager.WriteNamespaceDeclaration(
                    DrawingMLWordProcessingDrawing.Instance, false);


            // Transitional is passed as the default for this conversion; the result is written as
            // the conformance attribute.
            String attributeValue = GetEnumAttributeString<ST_ConformanceClass>(conformanceValue, ST_ConformanceClass.transitional, false);
            partManager.XmlWriteManager.WriteAttribute(RawInfo.conformance, attributeValue);

        }
        #endregion //WriteDocumentElement

        #region ReadDrawingElement
        /// <summary>
        /// Reads the <c>drawing</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Drawing"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        [Conditional("DEBUG")]
        public static void ReadDrawingElement(XmlPartManagerBase partManager)
        {
            // This is a DEBUG-only walk over the attributes that stores nothing, so the drawing
            // element's attributes are never read here.
            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);
            }
        }
        #endregion //ReadDrawingElement

        #region WriteDrawingElement
        /// <summary>
        /// Outputs the <c>drawing</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Drawing"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void WriteDrawingElement(XmlPartManagerBase partManager)
        {
            // The start tag is opened with no attributes; the caller writes the drawing content
            // and closes it.
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.drawing, "w");

        }
        #endregion //WriteDrawingElement

        #region ReadDstrikeElement
        /// <summary>
        /// Reads the <c>dstrike</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are displayed double struck through.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadDstrikeElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // dstrike is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.dstrike, out valValue);
        }

        #endregion //ReadDstrikeElement

        #region WriteDstrikeElement
        /// <summary>
        /// Writes the <c>dstrike</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies whether the contents are displayed double struck through.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteDstrikeElement(XmlPartManagerBase partManager, bool valValue)
        {
            // dstrike is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.dstrike, valValue);
        }

        #endregion //WriteDstrikeElement

        #region ReadEmbossElement
        /// <summary>
        /// Reads the <c>emboss</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies that the contents are embossed.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadEmbossElement(XmlPartManagerBase partManager, out bool valValue)
        {
            // emboss is read as an on/off element and comes back as a plain bool.
            ReadCT_OnOffElement(partManager, WordRawInfo.emboss, out valValue);
        }
        #endregion //ReadEmbossElement

        #region WriteEmbossElement
        /// <summary>
        /// Writes the <c>emboss</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Specifies that the contents are embossed.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_OnOff"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteEmbossElement(XmlPartManagerBase partManager, bool valValue)
        {
            // emboss is written through the shared on/off writer.
            WriteCT_OnOffElement(partManager, WordRawInfo.emboss, valValue);
        }
        #endregion //WriteEmbossElement

        #region ReadEmElement
        /// <summary>
        /// Reads the <c>em</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the type of emphasis mark to be placed over the run's contents.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Em"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadEmElement(XmlPartManagerBase partManager, out ST_Em valValue)
        {
            // An em element with no val, or with a val that is not recognised, is read as
            // ST_Em.none.
            valValue = ST_Em.none;

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                if (attrName == RawInfo.val)
                {
                    valValue = ParseAttributeEnumValue<ST_Em>(attrVal.Value, valValue);
                }
            }
        }
        #endregion //ReadEmElement

        #region WriteEmElement
        /// <summary>
        /// Outputs the <c>em</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the type of emphasis mark to be placed over the run's contents.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Em"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteEmElement(XmlPartManagerBase partManager, ST_Em valValue)
        {
            partManager.XmlWriteManager.WriteStartElement(WordRawInfo.em, "w");
            // val is written even when it is none, so the element written here always carries the
            // attribute.
            String attributeValue = GetEnumAttributeString(valValue);
            partManager.XmlWriteManager.WriteAttribute(RawInfo.val, attributeValue);
        }
        #endregion //WriteEmElement

        #region ReadEndElement
        /// <overloads>ReadEndElement</overloads>
        /// <summary>
        /// Reads the <c>end</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="wValue">Specifies that this value is measured in fiftieths of a percent.</param>
        /// <param name="typeValue">Specifies what unit of measure this value is in.</param>
        /// <param name="verifyElementName">True to test the element name; false to bypass the renaming when already done exetrnally.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TblWidth"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadEndElement(XmlPartManagerBase partManager, out ST_MeasurementOrPercent wValue, out ST_TblWidth typeValue, bool verifyElementName = true)
        {
            // verifyElementName is passed through so a caller that has already settled the element
            // name externally can skip the check; ReadBottomElement always passes true.
            ReadCT_TblWidthElement(partManager, WordRawInfo.end, out wValue, out typeValue, verifyElementName);
        }

        #endregion //ReadEndElement

        #region WriteEndElement

        /// <summary>
        /// Writes the <c>end</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="wValue">Specifies that this value is measured in fiftieths of a percent.</param>
        /// <param name="typeValue">Specifies what unit of measure this value is in.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_TblWidth"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void WriteEndElement(XmlPartManagerBase partManager, ST_MeasurementOrPercent wValue, ST_TblWidth typeValue)
        {
            // This is the table width form of end; it always writes "end" whatever the
            // conformance, unlike the border overload.
            WriteCT_TblWidthElement(partManager, WordRawInfo.end, wValue, typeValue);
        }
        #endregion //WriteEndElement

        #region ReadEndElement
        /// <overloads>ReadEndElement</overloads>
        /// <summary>
        /// Reads the <c>end</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <param name="verifyElementName">True to test the element name; false to bypass the renaming when already done externally.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b> 
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list> 
        ///	</para>
        /// </remarks>
        public static void ReadEndElement(XmlPartManagerBase partManager, out ST_Border valValue, out ST_HexColor? colorValue, out ST_ThemeColor? themeColorValue, out ST_UcharHexNumber? themeTintValue, out ST_UcharHexNumber? themeShadeValue, out ST_EighthPointMeasure? szValue, out ST_PointMeasure? spaceValue, out bool? shadowValue, out bool? frameValue, bool verifyElementName = true)
        {
            // verifyElementName is passed through unchanged so a caller that has already mapped a
            // transitional "right" element onto "end" can skip the name check; the other border
            // readers always pass true.
            ReadCT_BorderElement(
                partManager,
                WordRawInfo.end,
                out valValue,
                out colorValue,
                out themeColorValue,
                out themeTintValue,
                out themeShadeValue,
                out szValue,
                out spaceValue,
                out shadowValue,
                out frameValue,
                verifyElementName);
        }

        #endregion //ReadEndElement

        #region WriteEndElement
        /// <overloads>WriteEndElement</overloads>
        /// <summary>
        /// Writes the <c>end</c> element, named <c>right</c> in transitional documents.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="valValue">Indicates the border style.</param>
        /// <param name="colorValue">The absolute border color.</param>
        /// <param name="themeColorValue">The theme border color.</param>
        /// <param name="themeTintValue">The amount by which the source color has been tinted.</param>
        /// <param name="themeShadeValue">The amount by which the source color has been shaded.</param>
        /// <param name="szValue">The width, in eighths of a point.</param>
        /// <param name="spaceValue">The distance, in points, between borders and surrounding objects.</param>
        /// <param name="shadowValue">Indicates whether between or bar border has shadow.</param>
        /// <param name="frameValue">Indicates whether between or bar border has frame.</param>
        /// <exception cref="ArgumentNullException">
        /// The <paramref name="partManager"/> parameter is <b>null</b> (<b>Nothing</b> in
        /// Visual Basic).
        /// </exception>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_Border"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void WriteEndElement(XmlPartManagerBase partManager, ST_Border valValue, ST_HexColor? colorValue, ST_ThemeColor? themeColorValue, ST_UcharHexNumber? themeTintValue, ST_UcharHexNumber? themeShadeValue, ST_EighthPointMeasure? szValue, ST_PointMeasure? spaceValue, bool? shadowValue, bool? frameValue)
        {
            // Transitional documents name the end border "right"; strict documents use "end".
            string elementName = RawInfo.end;
            // Strict documents keep the name "end"; only a transitional DocumentManager switches
            // the element name to "right", so the conformance has to be set before any border is
            // written or the wrong element name goes out.
            if (partManager.DocumentManager.Conformance == ST_ConformanceClass.transitional)
                elementName = RawInfo.right;

            // The element name picked above is passed in its place, so this call writes either
            // "end" or "right" with the same set of border attributes.
            WriteCT_BorderElement(
                partManager,
                elementName,
                valValue,
                colorValue,
                themeColorValue,
                themeTintValue,
                themeShadeValue,
                szValue,
                spaceValue,
                shadowValue,
                frameValue);
        }
        #endregion //WriteEndElement

        #region ReadFldCharElement
        /// <summary>
        /// Reads the <c>fldChar</c> element.
        /// </summary>
        /// <param name="partManager">The <b>XmlPartManagerBase</b> instance requesting this operation.</param>
        /// <param name="fldCharTypeValue">Specifies whether this character is the beginning, middle, or end of a complex field.</param>
        /// <param name="fldLockValue">Specifies whether the field result area is locked.</param>
        /// <param name="dirtyValue">Specifies whether the field result was previously calculated.</param>
        /// <remarks>
        ///   <para class="note">
        ///		<b>Schema Information</b>
        ///		<list type="bullet">
        ///			<item>This element is of the complex type <see cref="CT_FldChar"/>.</item>
        ///		</list>
        ///	</para>
        /// </remarks>
        public static void ReadFldCharElement(XmlPartManagerBase partManager, out ST_FldCharType fldCharTypeValue, out bool fldLockValue, out bool dirtyValue)
        {
            // Each attribute missing from fldChar leaves its value here: a field character type of
            // begin, an unlocked field and a result that is not dirty.
            fldCharTypeValue = ST_FldCharType.begin;
            fldLockValue = false;
            dirtyValue = false;

            foreach (AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualName = attrVal.AttributeName;
                String attrName = attrQualName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (attrName)
                {
                    // fldCharType - Field Character Type 
                    case WordRawInfo.fldCharType:
                        // The value already set is passed as the fallback, so an unrecognised
                        // fldCharType string keeps begin rather than failing.
                        fldCharTypeValue= ParseAttributeEnumValue<ST_FldCharType>(attrVal.Value, fldCharTypeValue);
                        break;

                    // fldLock - Lock Field Result 
                    case WordRawInfo.fldLock:
                        // fldLock and dirty are read as on/off values through ST_OnOff.ParseBool,
                        // not as enum names.
                        fldLockValue = ST_OnOff.ParseBool(attrVal.Value);
                        break;

                    // dirty - Field Is Dirty 
                    case WordRawInfo.dirty:
                        dirtyValue = ST_OnOff.ParseBool(attrVal.Value);
                        break;
                }
            }
        }

        #endregion //ReadFldCharElement
        #endregion //Methods
    }
}
