/*
 * Collects the parts of a font definition: name, size, color, charset, family, underline, vertical
 * alignment, scheme and seven on/off flags. Each part except color is a small object holding one
 * child element's value. Every part starts null and is filled by SetProperty as its child is read,
 * so a null property means the element did not occur. The flag properties share
 * CT_BooleanProperty, whose ValResolved turns a present element without val into true.
 */
using DrawingML = System.Drawing;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_Font : ISupportSetProperty
    {
        #region Constructor

        public CT_Font()
        {
		}
 
        #endregion Constructor

        #region Properties

        #region Public Properties 

        public CT_FontName Name { get; set; }

        /// <summary>
        /// Charset and Family both use CT_IntProperty, whose Read yields 0 when val is absent.
        /// </summary>
        public CT_IntProperty Charset { get; set; }

        public CT_IntProperty Family { get; set; }

        /// <summary>
        /// B, I, Strike, Outline, Shadow, Condense and Extend each have three states: null means
        /// the element is missing, while a present object resolves through ValResolved, so a b
        /// element with no val gives true.
        /// </summary>
        public CT_BooleanProperty B { get; set; }

        public CT_BooleanProperty I { get; set; }

        public CT_BooleanProperty Strike { get; set; }

        public CT_BooleanProperty Outline { get; set; }

        public CT_BooleanProperty Shadow { get; set; }

        public CT_BooleanProperty Condense { get; set; }

        public CT_BooleanProperty Extend { get; set; }

        /// <summary>
        /// Color is held directly as a ColorInfo instead of a wrapper holding a val.
        /// </summary>
        public ColorInfo Color { get; set; }

        public CT_FontSize Sz { get; set; }

        public CT_UnderlineProperty U { get; set; }

        public CT_VerticalAlignFontProperty VertAlign { get; set; }

        public CT_FontScheme_SML Scheme { get; set; }

        #endregion Public Properties 
        #region Internal Properties 


		
        #endregion Internal Properties 

        #endregion Properties


        #region Methods

        #region Public Methods

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Maps each property id to its property with an as cast. An id not in this list is
            // ignored, and a later value for the same id overwrites the earlier one.
            switch (propId)
            {
                case ElementPropertyIds.Name:
                    this.Name = value as CT_FontName;
                    break;
                case ElementPropertyIds.Charset:
                    this.Charset = value as CT_IntProperty;
                    break;
                case ElementPropertyIds.Family:
                    this.Family = value as CT_IntProperty;
                    break;
                case ElementPropertyIds.B:
                    this.B = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.I:
                    this.I = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Strike:
                    this.Strike = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Outline:
                    this.Outline = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Shadow:
                    this.Shadow = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Condense:
                    this.Condense = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Extend:
                    this.Extend = value as CT_BooleanProperty;
                    break;
                case ElementPropertyIds.Color:
                    this.Color = value as ColorInfo;
                    break;
                case ElementPropertyIds.Sz:
                    this.Sz = value as CT_FontSize;
                    break;
                case ElementPropertyIds.U:
                    this.U = value as CT_UnderlineProperty;
                    break;
                case ElementPropertyIds.VertAlign:
                    this.VertAlign = value as CT_VerticalAlignFontProperty;
                    break;
                case ElementPropertyIds.Scheme:
                    this.Scheme = value as CT_FontScheme_SML;
                    break;
             
            }
        }

        #endregion Public Methods 
        #region Methods

        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion Methods 

        #endregion Methods 

    }
}
