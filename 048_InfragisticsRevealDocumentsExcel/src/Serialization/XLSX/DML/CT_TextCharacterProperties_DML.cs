/*
 * Represents DrawingML text run properties (rPr-style elements) for reading and writing. Read
 * collects the nineteen attributes through the shared ReadRPrElement and copies them onto a new
 * instance, casting the font size to an int. SetProperty attaches child elements one at a time: it
 * stores named children directly and passes any other id to whichever of the effect, fill,
 * underline-fill or underline-line groups claims it. Save calls the static Write to open the
 * element and emit the attributes, then writes the children in schema order and closes the
 * element. Write on its own leaves the element open.
 */
using Shared = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// DrawingML text character properties
    /// </summary>
    internal class CT_TextCharacterProperties_DML : Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextCharacterPropertiesBase, Shared.ISupportSetProperty
    {
        #region Members

        /// <summary>
        /// Constants for smtId, smtClean, err and dirty that match the defaults the DrawingML
        /// schema gives these attributes.
        /// </summary>
        internal const uint DefaultSmtId = 0;
        internal const bool DefaultSmtClean = true;
        internal const bool DefaultErr = false;
        internal const bool DefaultDirty = true;

        /// <summary>
        /// Backing fields for the group properties below. Each stays null until its getter first
        /// runs.
        /// </summary>
        private EG_FillProperties _groupFill = null;
        private EG_EffectProperties _groupEffect = null;
        private EG_TextUnderlineLine _groupTextLine = null;
        private EG_TextUnderlineFill _groupTextFill = null;

        #endregion // Members

        #region Constructor

        public CT_TextCharacterProperties_DML()
        {
        }

        #endregion // Constructor

        #region Properties


        // The following concrete versions of these group elements are needed so we can get and set the
        // properties that have been assigned to it while reading or writing.
        public EG_FillProperties Group_Fill
        {
            // Creates the group on first access, so the getter never returns null. Save and
            // SetProperty can therefore reach any group without setting it up first, and doing so
            // creates it. The other three group getters behave the same way.
            get
            {
                if (_groupFill == null)
                {
                    _groupFill = new EG_FillProperties();
                }
                return _groupFill;
            }
        }
        public EG_EffectProperties Group_Effect
        {
            get
            {
                if (_groupEffect == null)
                {
                    _groupEffect = new EG_EffectProperties();
                }
                return _groupEffect;
            }
        }
        public EG_TextUnderlineLine Group_TextLine
        {
            get
            {
                if (_groupTextLine == null)
                {
                    _groupTextLine = new EG_TextUnderlineLine();
                }
                return _groupTextLine;
            }
        }
        public EG_TextUnderlineFill Group_TextFill
        {
            get
            {
                if (_groupTextFill == null)
                {
                    _groupTextFill = new EG_TextUnderlineFill();
                }
                return _groupTextFill;
            }
        }
        /// <summary>
        /// Single child elements, stored as given. Save writes Ln, Highlight, Sym and the two
        /// hyperlinks each only when non-null.
        /// </summary>
        public CT_LineProperties_DML Ln { get; set; }
        public CT_Color_DML Highlight { get; set; }
        public Shared.CT_TextFont Sym { get; set; }
        public Shared.CT_Hyperlink HlinkClick { get; set; }
        public Shared.CT_Hyperlink HlinkMouseOver { get; set; }
        public CT_OfficeArtExtensionList ExtLst { get; set; }
        #endregion // Properties

        #region Methods


        #region Read

        /// <summary>
        /// Reads the element at the current position and returns an instance with every attribute
        /// copied, nulls included. Child elements are not read here and reach the instance only
        /// through SetProperty or the properties.
        /// </summary>
        internal static CT_TextCharacterProperties_DML Read(Shared.PartManagers.XmlPartManagerBase partManager, string elementName)
        {
            bool? kumimoji = null;
            string lang = null;
            string altLang = null;
            Shared.ST_TextFontSize? sz = null;
            bool? b = null;
            bool? i = null;
            Shared.ST_TextUnderlineType? u = null;
            Shared.ST_TextStrikeType? strike = null;
            int? kern = null;
            Shared.ST_TextCapsType? cap = null;
            Shared.ST_TextPoint? spc = null;
            bool? normalizeH = null;
            Shared.ST_Percentage? baseline = null;
            bool? noProof = null;
            bool? dirty = null;
            bool? err = null;
            bool? smtClean = null;
            uint? smtId = null;
            string bmk = null;

            // The null initialisers above are always overwritten, since the callee must assign
            // every out parameter.
            Read(partManager, elementName, out kumimoji, out lang, out altLang,
                out sz, out b, out i, out u, out strike, out kern,
                out cap, out spc, out normalizeH, out baseline, out noProof,
                out dirty, out err, out smtClean, out smtId, out bmk);

            CT_TextCharacterProperties_DML instance = new CT_TextCharacterProperties_DML
                {
                    Kumimoji = kumimoji,
                    Lang = lang,
                    AltLang = altLang,
                    Sz = sz.HasValue ? (int?)(int)sz.Value : null,
                    B = b,
                    I = i,
                    U = u,
                    Strike = strike,
                    Kern = kern,
                    Cap = cap,
                    Spc = spc,
                    NormalizeH = normalizeH,
                    Baseline = baseline,
                    NoProof = noProof,
                    Dirty = dirty,
                    Err = err,
                    SmtClean = smtClean,
                    SmtId = smtId,
                    Bmk = bmk
                };

            return instance;
        }

        /// <summary>
        /// Read the DrawingML text character properties element.
        /// </summary>
        internal static void Read(Shared.PartManagers.XmlPartManagerBase partManager, string elementName,
            out bool? kumimoji, out string lang, out string altLang, out Shared.ST_TextFontSize? sz, out bool? b, out bool? i,
            out Shared.ST_TextUnderlineType? u, out Shared.ST_TextStrikeType? strike, out int? kern, out Shared.ST_TextCapsType? cap,
            out Shared.ST_TextPoint? spc, out bool? normalizeH, out Shared.ST_Percentage? baseline, out bool? noProof,
            out bool? dirty, out bool? err, out bool? smtClean, out uint? smtId, out string bmk)
        {
            // elementName and the false flag go to ReadRPrElement unchanged.
            Shared.NamespaceDefinitions.DrawingMLMain.ReadRPrElement(partManager,
                out kumimoji, out lang, out altLang, out sz, out b, out i,
                out u, out strike, out kern, out cap, out spc, out normalizeH, out baseline, out noProof,
                out dirty, out err, out smtClean, out smtId, out bmk, elementName, false);
        }

        #endregion // Read

        #region Write

        /// <summary>
        /// Writes the DrawingML text character properties element.
        /// </summary>
        /// <param name="elementName">Local element name that is appropriate for the parent element.</param>
        internal static void Write(
            Shared.PartManagers.XmlPartManagerBase partManager,
            string elementName,
            string altLang = null,
            bool? b = null,
            Shared.ST_Percentage? baseline = null,
            string bmk = null,
            Shared.ST_TextCapsType? cap = null,
            bool? dirty = null,
            bool? err = null,
            bool? i = null,
            int? kern = null,
            bool? kumimoji = null,
            string lang = null,
            bool? noProof = null,
            bool? normalizeH = null,
            bool? smtClean = null,
            uint? smtId = null,
            Shared.ST_TextPoint? spc = null,
            Shared.ST_TextStrikeType? strike = null,
            int? sz = null,
            Shared.ST_TextUnderlineType? u = null
            )
        {
            // Conformance is fetched once and used only to format baseline, the one attribute
            // whose text is produced with a conformance class.
            Shared.ST_ConformanceClass conformance = SerializationUtils.GetConformance(partManager);

            // Open the element, a:rPr
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            // Write all the attribute values
            string attributeValue = null;
            string attributeName = null;

            // Attributes are written in alphabetical order of name. Each is written only when its
            // argument is non-null, so the null defaults omit it entirely. String values such as
            // altLang, bmk and lang are written unchanged.
            if (altLang != null)
            {
                attributeName = "altLang";
                attributeValue = altLang;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // This boolean and the others (dirty, err, i, kumimoji, noProof, normalizeH, smtClean)
            // go through ST_OnOff.ToString. A false value is therefore written out explicitly, and
            // only null omits the attribute.
            if (b != null)
            {
                attributeName = "b";
                attributeValue = Shared.ST_OnOff.ToString((bool)b);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (baseline != null)
            {
                attributeName = "baseline";
                attributeValue = baseline.Value.ToString(conformance);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (bmk != null)
            {
                attributeName = "bmk";
                attributeValue = bmk;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // Enum attributes, namely cap, strike and u, use GetEnumAttributeString to map the
            // member to its attribute text.
            if (cap != null)
            {
                attributeName = "cap";
                attributeValue = Shared.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString((Shared.ST_TextCapsType)cap);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (dirty != null)
            {
                attributeName = "dirty";
                attributeValue = Shared.ST_OnOff.ToString((bool)dirty);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (err != null)
            {
                attributeName = "err";
                attributeValue = Shared.ST_OnOff.ToString((bool)err);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (i != null)
            {
                attributeName = "i";
                attributeValue = Shared.ST_OnOff.ToString((bool)i);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // Numbers are formatted with the invariant culture so the digits do not depend on the
            // current culture. For example, kern = 1200 writes kern="1200".
            if (kern != null)
            {
                attributeName = "kern";
                attributeValue = ((int)kern).ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (kumimoji != null)
            {
                attributeName = "kumimoji";
                attributeValue = Shared.ST_OnOff.ToString((bool)kumimoji);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (lang != null)
            {
                attributeName = "lang";
                attributeValue = lang;
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (noProof != null)
            {
                attributeName = "noProof";
                attributeValue = Shared.ST_OnOff.ToString((bool)noProof);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (normalizeH != null)
            {
                attributeName = "normalizeH";
                attributeValue = Shared.ST_OnOff.ToString((bool)normalizeH);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (smtClean != null)
            {
                attributeName = "smtClean";
                attributeValue = Shared.ST_OnOff.ToString((bool)smtClean);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (smtId != null)
            {
                attributeName = "smtId";
                attributeValue = ((uint)smtId).ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // spc is formatted by its own ToString, with no conformance argument, unlike baseline.
            if (spc != null)
            {
                attributeName = "spc";
                attributeValue = spc.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            if (strike != null)
            {
                attributeName = "strike";
                attributeValue = Shared.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString((Shared.ST_TextStrikeType)strike);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // sz is already a plain int here, for example 1100 writes sz="1100". Read's cast from
            // ST_TextFontSize is what puts it in this form.
            if (sz != null)
            {
                attributeName = "sz";
                attributeValue = ((int)sz).ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
            // After u, the element is left open. Save adds the children and writes the end tag.
            if (u != null)
            {
                attributeName = "u";
                attributeValue = Shared.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString((Shared.ST_TextUnderlineType)u);
                partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValue);
            }
        }


        /// <summary>
        /// Writes the complete element. Write emits the start tag and attributes, taking inherited
        /// values such as Sz and U from the base class. Children then follow in the DrawingML
        /// sequence ln, fill, effect, highlight, underline line, underline fill, latin, ea, cs,
        /// sym, hlinkClick, hlinkMouseOver. Finally the end tag closes the element Write opened.
        /// Reordering these calls would place children out of schema sequence.
        /// </summary>
        public void Save(Shared.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Shared.XmlWriteManager writer, string elementName)
        {
            Write(partManager, elementName, AltLang, B, Baseline, Bmk, Cap, Dirty, Err, I, Kern, Kumimoji, Lang,
                  NoProof, NormalizeH, SmtClean, SmtId, Spc, Strike, Sz, U);

            #region Write child elements and close element

            if (Ln != null) Ln.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ln");
            // These group checks always pass because the getters create missing groups. Each
            // group's Save therefore runs and receives a null element name.
            if (Group_Fill != null) Group_Fill.Save(partManager, saveManager, writer, null);
            if (Group_Effect != null) Group_Effect.Save(partManager, saveManager, writer, null);
            if (Highlight != null) Highlight.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/highlight");
            if (Group_TextLine != null) Group_TextLine.Save(partManager, saveManager, writer, null);
            if (Group_TextFill != null) Group_TextFill.Save(partManager, saveManager, writer, null);
            // Font and hyperlink children are held as shared core types, so they are written
            // through DMLExtensions.Save with namespace-qualified names.
            if (Latin != null) DMLExtensions.Save(Latin, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/latin");
            if (Ea != null) DMLExtensions.Save(Ea, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ea");
            if (Cs != null) DMLExtensions.Save(Cs, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cs");
            if (Sym != null) DMLExtensions.Save(Sym, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/sym");
            if (HlinkClick != null) DMLExtensions.Save(HlinkClick, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hlinkClick");
            if (HlinkMouseOver != null) DMLExtensions.Save(HlinkMouseOver, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hlinkMouseOver");

            // Close the element
            writer.WriteEndElement();
            #endregion // Write child elements and close element
        } // Save

        #endregion // Write

        #region ISupportSetProperty Members

        /// <summary>
        /// Stores a child element by id with an 'as' cast. A value of mismatched type stores null,
        /// and a repeated id replaces the earlier value.
        /// </summary>
        public void SetProperty(Shared.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // ln
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Ln:
                    this.Ln = value as CT_LineProperties_DML;
                    break;

                // highlight
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Highlight:
                    this.Highlight = value as CT_Color_DML;
                    break;

                // latin
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Latin:
                    this.Latin = value as Shared.CT_TextFont;
                    break;

                // ea
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Ea:
                    this.Ea = value as Shared.CT_TextFont;
                    break;

                // cs
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Cs:
                    this.Cs = value as Shared.CT_TextFont;
                    break;

                // sym
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_Sym:
                    this.Sym = value as Shared.CT_TextFont;
                    break;

                // hlinkClick
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_HlinkClick:
                    this.HlinkClick = value as Shared.CT_Hyperlink;
                    break;

                // HlinkMouseOver
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_HlinkMouseOver:
                    this.HlinkMouseOver = value as Shared.CT_Hyperlink;
                    break;

                // extLst
                case Shared.ElementPropertyIds.CT_TextCharacterProperties_ExtLst:
                    this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;
                // Unlisted ids go to the first group that claims them, tried in the order effect,
                // fill, underline fill, underline line. Later groups are not asked, and an id that
                // none claims is ignored. Reaching each getter creates its group if it does not
                // exist yet.
                default:
                    if (this.Group_Effect != null && this.Group_Effect.HasProperty(propId)) { this.Group_Effect.SetProperty(propId, value); return; }
                    if (this.Group_Fill != null && this.Group_Fill.HasProperty(propId)) { this.Group_Fill.SetProperty(propId, value); return; }
                    if (this.Group_TextFill != null && this.Group_TextFill.HasProperty(propId)) { this.Group_TextFill.SetProperty(propId, value); return; }
                    if (this.Group_TextLine != null && this.Group_TextLine.HasProperty(propId)) { this.Group_TextLine.SetProperty(propId, value); return; }
                    break;
            }
        }
        #endregion
        #endregion // Methods
    }
}
