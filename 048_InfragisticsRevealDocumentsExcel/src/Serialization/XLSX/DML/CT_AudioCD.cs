/*
 * Holds the start point, end point and optional extension list of an audio CD reference. A reader
 * fills it by passing each parsed child to SetProperty under its element id. St and End share the
 * CT_AudioCDTime type, so only the id decides which slot a value lands in. The class reads and
 * writes no attributes of its own.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_AudioCD   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// Start point. It stays null until SetProperty receives the st id or the setter is called.
        /// </summary>
        private CT_AudioCDTime stField;
        private CT_AudioCDTime endField;
        private CT_OfficeArtExtensionList extLstField;
        public CT_AudioCD()
        {
        }
        public CT_AudioCDTime St
        {
            get
            {
                return this.stField;
            }
            set
            {
                this.stField = value;
            }
        }
        public CT_AudioCDTime End
        {
            get
            {
                return this.endField;
            }
            set
            {
                this.endField = value;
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
        /// Each known id overwrites its slot, so a repeated child keeps only the last value. The as
        /// cast turns a value of the wrong type into null, which clears the slot. Unknown ids fall
        /// through with no effect.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.end :
                    this.End =  value as CT_AudioCDTime ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.extLst :
                    this.ExtLst =  value as CT_OfficeArtExtensionList ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.st :
                    this.St =  value as CT_AudioCDTime ;
                    return ;
            }
        }
        /// <summary>
        /// Returns the runtime type's simple name, for example "CT_AudioCD", rather than any of the
        /// held values.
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
