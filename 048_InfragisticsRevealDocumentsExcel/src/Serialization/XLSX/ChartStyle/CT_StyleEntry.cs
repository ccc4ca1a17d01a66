/*
 * Holds one chart style entry: modifiers, references into the theme's line, fill, effect and font
 * styles, a line-width scale, and direct shape and text properties. A parser populates it through
 * SetProperty, keyed by element property ids. Read and Write deal only with the "mods" attribute.
 * InitializeFromThemePartInfo then resolves the style references against a theme's format scheme
 * and font collections. It stores the results in Fill or BackgroundFill, Effect, LineProperties
 * and the private Fonts.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle
{
    internal class CT_StyleEntry : ISupportSetProperty
    {
        private ST_StyleEntryModifierList _mods;
        private CT_StyleReference _lnRef;
        /// <summary>
        /// A double field, so it stays 0 unless SetProperty or the setter assigns it.
        /// </summary>
        private double _lineWidthScale;
        private CT_StyleReference _fillRef;
        private CT_StyleReference _effectRef;
        private CT_FontReference_ChartStyle _fontRef;
        private CT_ShapeProperties_DML _spPr;
        private CT_TextCharacterProperties_DML _defRPr;
        private CT_TextBodyProperties_DML _bodyPr;
        private CT_OfficeArtExtensionList _extLst;

        public CT_StyleEntry()
        {
        }
        
        public ST_StyleEntryModifierList Mods
        {
            get
            {
                return this._mods;
            }
            set
            {
                this._mods = value;
            }
        }
        
        public CT_StyleReference LnRef
        {
            get
            {
                return this._lnRef;
            }
            set
            {
                this._lnRef = value;
            }
        }
        
        public double LineWidthScale
        {
            get
            {
                return this._lineWidthScale;
            }
            set
            {
                this._lineWidthScale = value;
            }
        }

        public CT_StyleReference FillRef
        {
            get
            {
                return this._fillRef;
            }
            set
            {
                this._fillRef = value;
            }
        }

        public CT_StyleReference EffectRef
        {
            get
            {
                return this._effectRef;
            }
            set
            {
                this._effectRef = value;
            }
        }

        public CT_FontReference_ChartStyle FontRef
        {
            get
            {
                return this._fontRef;
            }
            set
            {
                this._fontRef = value;
            }
        }
        
        public CT_ShapeProperties_DML SpPr
        {
            get
            {
                return this._spPr;
            }
            set
            {
                this._spPr = value;
            }
        }
        
        public CT_TextCharacterProperties_DML DefRPr
        {
            get
            {
                return this._defRPr;
            }
            set
            {
                this._defRPr = value;
            }
        }

        public CT_TextBodyProperties_DML BodyPr
        {
            get
            {
                return this._bodyPr;
            }
            set
            {
                this._bodyPr = value;
            }
        }

        public CT_OfficeArtExtensionList ExtLst
        {
            get
            {
                return this._extLst;
            }
            set
            {
                this._extLst = value;
            }
        }
        
        /// <summary>
        /// mods stays null when the element has no "mods" attribute. If the attribute appears more
        /// than once, the last value wins.
        /// </summary>
        internal static void Read(
          XmlPartManagerBase partManager,
          out ST_StyleEntryModifierList mods)
        {
            mods = (ST_StyleEntryModifierList)null;
            foreach (AttributeValue currentElementAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = currentElementAttribute.AttributeName;
                if (attributeName.GetStrictQualifiedName(partManager.DocumentManager) == "mods")
                    mods = ST_StyleEntryModifierList.Parse(currentElementAttribute.Value);
            }
        }

        /// <summary>
        /// Writes the start element and at most the "mods" attribute. Child elements and the end
        /// element are not written here.
        /// </summary>
        internal static void Write(
          XmlPartManagerBase partManager,
          string elementName,
          ST_StyleEntryModifierList mods = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "cs");
            string val = (string)null;
            string name = (string)null;
            if (mods != null)
            {
                name = "mods";
                val = mods.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(name, val);
            }
        }

        /// <summary>
        /// Unknown ids are ignored. The `as` casts store null when the value has a different type.
        /// LineWidthScale uses an unboxing cast instead: a null value throws
        /// NullReferenceException, and a boxed non-double such as an int throws
        /// InvalidCastException.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.LnRef:
                    this.LnRef = value as CT_StyleReference;
                    break;
                case ElementPropertyIds.LineWidthScale:
                    this.LineWidthScale = (double)value;
                    break;
                case ElementPropertyIds.FillRef:
                    this.FillRef = value as CT_StyleReference;
                    break;
                case ElementPropertyIds.EffectRef:
                    this.EffectRef = value as CT_StyleReference;
                    break;
                case ElementPropertyIds.FontRef:
                    this.FontRef = value as CT_FontReference_ChartStyle;
                    break;
                case ElementPropertyIds.ShapeProperties:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.DefaultTextCharacterProperties:
                    this.DefRPr = value as CT_TextCharacterProperties_DML;
                    break;
                case ElementPropertyIds.BodyProperties:
                    this.BodyPr = value as CT_TextBodyProperties_DML;
                    break;
                case ElementPropertyIds.ExtensionList:
                    this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;
            }
        }
        
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (!(type != (System.Type)null))
                return base.ToString();
            return type.Name;
        }


        /// <summary>
        /// Fill and BackgroundFill are set only by InitializeFromThemePartInfo, and only one of the
        /// two is set per call, depending on the fill reference.
        /// </summary>
        public ISaveToXLSX Fill { get; set; }

        public ISaveToXLSX BackgroundFill { get; set; }

        public CT_EffectStyleItem Effect { get; set; }

        public CT_LineProperties_DML LineProperties { get; set; }

        /// <summary>
        /// Set from the theme's major or minor font collection in InitializeFromThemePartInfo,
        /// based on FontRef.Idx.
        /// </summary>
        private WorkbookLoadManagerExcel2007.FontCollection Fonts { get; set; }

        /// <summary>
        /// Does nothing for a null theme. Each block only assigns, so a reference that is absent or
        /// has index 0 leaves any earlier resolved value in place.
        /// </summary>
        public void InitializeFromThemePartInfo(ThemePartInfo themePartInfo)
        {
            if (themePartInfo == null)
                return;
            CT_StyleMatrix formatScheme = themePartInfo.FormatScheme;
            bool backgroundFillRef;
            int index = 0;
            // An index of 0 means there is nothing to resolve, so it is skipped. A missing format
            // scheme skips all three style lookups.
            if (formatScheme != null && this.FillRef != null && this.FillRef.Idx > 0U)
            {
                // AdjustIndex turns the reference index into a position in a list. Through its out
                // flag it also reports whether that position belongs to the background fill list
                // rather than the regular one.
                index = CT_FillStyleList.AdjustIndex(this.FillRef.Idx, out backgroundFillRef);
                // The adjusted index must lie within the chosen list, or the list indexer throws.
                ISaveToXLSX saveToXlsx = backgroundFillRef ? formatScheme.BgFillStyleLst.List[index] : formatScheme.FillStyleLst.List[index];
                if (backgroundFillRef)
                    this.BackgroundFill = saveToXlsx;
                else
                    this.Fill = saveToXlsx;
            }
            if (formatScheme != null && this.EffectRef != null && this.EffectRef.Idx > 0U)
            {
                // Effect and line indexes are one-based, so one is subtracted before indexing into
                // their lists.
                index = (int)this.EffectRef.Idx - 1;
                // The effect reference must not exceed the number of effect styles.
                this.Effect = formatScheme.EffectStyleLst.EffectStyle[index];
            }
            if (formatScheme != null && this.LnRef != null && this.LnRef.Idx > 0U)
            {
                // For example, LnRef.Idx 2 gives index 1, which is the second entry of
                // LnStyleLst.Ln.
                index = (int)this.LnRef.Idx - 1;
                this.LineProperties = formatScheme.LnStyleLst.Ln[index];
            }
            // Without a font reference, Fonts keeps whatever value it already has.
            if (this.FontRef == null)
                return;
            // major selects MajorFonts, minor selects MinorFonts, and any other index value leaves
            // Fonts null.
            this.Fonts = this.FontRef.Idx == ST_FontCollectionIndex.major ? themePartInfo.MajorFonts : (this.FontRef.Idx == ST_FontCollectionIndex.minor ? themePartInfo.MinorFonts : (WorkbookLoadManagerExcel2007.FontCollection)null);
        }
    }
}
