/*
 * Describes one font collection: three single CT_TextFont slots for the latin, ea and cs ids, a
 * list of supplemental fonts, and an extension list. All of them are filled by SetProperty from
 * child elements tagged with element ids. The class reads and writes no attributes itself. The
 * supplemental list is the only slot that grows; the others keep only the latest value.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_FontCollection   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// The three single fonts share the core CT_TextFont type, so the id passed to SetProperty,
        /// not the type of the value, decides which one is set.
        /// </summary>
        private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont latinField;
        private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont eaField;
        private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont csField;
        /// <summary>
        /// Stays null until a font child arrives or a list is assigned, so callers reading Font
        /// must allow for null when the collection had no supplemental fonts.
        /// </summary>
        private System.Collections.Generic.List<CT_SupplementalFont> fontField;
        private CT_OfficeArtExtensionList extLstField;
        public CT_FontCollection()
        {
        }
        public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont Latin
        {
            get
            {
                return this.latinField;
            }
            set
            {
                this.latinField = value;
            }
        }
        public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont Ea
        {
            get
            {
                return this.eaField;
            }
            set
            {
                this.eaField = value;
            }
        }
        public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont Cs
        {
            get
            {
                return this.csField;
            }
            set
            {
                this.csField = value;
            }
        }
        public System.Collections.Generic.List<CT_SupplementalFont> Font
        {
            get
            {
                return this.fontField;
            }
            set
            {
                this.fontField = value;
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
        /// Single fonts replace any earlier value. Supplemental font children are appended to Font,
        /// which is created if not yet assigned. Unknown ids are ignored.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.cs :
                    this.Cs =  value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ea :
                    this.Ea =  value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.font :
                    // Creating the list only here lets a collection with no supplemental fonts
                    // keep Font null. Two font children give Font.Count == 2, in arrival order. A
                    // value of another type is added as a null entry rather than skipped.
                    if (this.Font == null)
                        this.Font = new System.Collections.Generic.List<CT_SupplementalFont>();
                    this.Font.Add( value as CT_SupplementalFont );
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.latin :
                    this.Latin =  value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_TextFont ;
                    return ;
            }
        }
        /// <summary>
        /// Returns "CT_FontCollection" whatever fonts are held.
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
