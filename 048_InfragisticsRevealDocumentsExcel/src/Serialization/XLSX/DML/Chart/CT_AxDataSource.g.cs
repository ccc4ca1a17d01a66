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
    #region CT_AxDataSource
    internal class CT_AxDataSource : ISupportSetProperty
    {
        /// <remarks/>
        public object Item { get; set; }

        #region ToString Method
        /// <remarks/>
        public override string ToString() {
            Type op = this.GetType();

            return (op != null) ? op.Name : base.ToString();
        }
        #endregion
        /// <remarks/>
        public CT_MultiLvlStrRef MultiLvlStrRef { get; set; }

        /// <remarks/>
        public CT_NumRef NumRef { get; set; }

        /// <remarks/>
        public CT_NumData NumLit { get; set; }

        /// <remarks/>
        public CT_StrRef StrRef { get; set; }

        /// <remarks/>
        public CT_StrData StrLit { get; set; }

        /// <remarks/>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.multiLvlStrRef:
                    this.MultiLvlStrRef = value as CT_MultiLvlStrRef;
                    break;
                case ElementPropertyIds.numRef:
                    this.NumRef = value as CT_NumRef;
                    break;
                case ElementPropertyIds.numLit:
                    this.NumLit = value as CT_NumData;
                    break;
                case ElementPropertyIds.strRef:
                    this.StrRef = value as CT_StrRef;
                    break;
                case ElementPropertyIds.strLit:
                    this.StrLit = value as CT_StrData;
                    break;
            }
        }
    }
    #endregion
}
