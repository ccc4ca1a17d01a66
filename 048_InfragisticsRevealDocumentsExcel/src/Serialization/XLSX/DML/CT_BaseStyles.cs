/*
 * Groups a theme's color scheme, font scheme, format scheme and extension list into one node. Each
 * child arrives through SetProperty as an object tagged with an element id, and the switch routes
 * it to the matching typed slot. This class has no attribute reading or writing of its own, so it
 * is built only from children.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_BaseStyles   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_ColorScheme clrSchemeField;
        private CT_FontScheme fontSchemeField;
        /// <summary>
        /// Filled by the fmtScheme id, although its type is CT_StyleMatrix.
        /// </summary>
        private CT_StyleMatrix fmtSchemeField;
        private CT_OfficeArtExtensionList extLstField;
        public CT_BaseStyles()
        {
        }
        public CT_ColorScheme ClrScheme
        {
            get
            {
                return this.clrSchemeField;
            }
            set
            {
                this.clrSchemeField = value;
            }
        }
        public CT_FontScheme FontScheme
        {
            get
            {
                return this.fontSchemeField;
            }
            set
            {
                this.fontSchemeField = value;
            }
        }
        public CT_StyleMatrix FmtScheme
        {
            get
            {
                return this.fmtSchemeField;
            }
            set
            {
                this.fmtSchemeField = value;
            }
        }
        public CT_OfficeArtExtensionList ExtLst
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
        /// Four ids are handled, and each replaces the previous value, so a later duplicate wins. A
        /// value of a mismatched type turns into null through as and clears the slot. Any other id
        /// is dropped without error.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.clrScheme :
                    this.ClrScheme =  value as CT_ColorScheme ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.fontScheme :
                    this.FontScheme =  value as CT_FontScheme ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.fmtScheme :
                    this.FmtScheme =  value as CT_StyleMatrix ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
            }
        }
        /// <summary>
        /// Gives only the type name, "CT_BaseStyles", and not the content of the schemes.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();
            if (t != null)
            {
                return t.Name;
            }
            return base.ToString();
        }
    }
}
