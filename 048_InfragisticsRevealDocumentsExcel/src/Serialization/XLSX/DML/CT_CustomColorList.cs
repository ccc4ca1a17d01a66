/*
 * Collects custom colors in arrival order. Each custClr child passed to SetProperty is appended to
 * the CustClr list.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_CustomColorList   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        /// <summary>
        /// SetProperty appends to this list, so a list must be assigned through the setter before
        /// the first custClr child arrives.
        /// </summary>
        private System.Collections.Generic.List<CT_CustomColor> custClrField;
        public CT_CustomColorList()
        {
        }
        public System.Collections.Generic.List<CT_CustomColor> CustClr
        {
            get
            {
                return this.custClrField;
            }
            set
            {
                this.custClrField = value;
            }
        }
        /// <summary>
        /// Duplicates are kept, one entry per child, in the order they arrive. A value that is not
        /// a CT_CustomColor is added as a null entry, and other ids are ignored.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.custClr :
                    this.CustClr.Add( value as CT_CustomColor );
                    return ;
            }
        }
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
