using System;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Chart;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Drawings.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Drawings;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    #region CT_BandFmt
    internal class CT_BandFmt : ISupportSetProperty
    {
        /// <remarks/>
        public CT_UnsignedInt Idx { get; set; }

        /// <remarks/>
        public CT_ShapeProperties_DML SpPr { get; set; }

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.idx:
                    this.Idx = value as CT_UnsignedInt;
                    break;
                case ElementPropertyIds.spPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
            }
        }
        #endregion

        #region ToString Method
        /// <remarks/>
        public override string ToString() {
            Type op = this.GetType();

            return (op != null) ? op.Name : base.ToString();
        }
        #endregion

    }
    #endregion
}
