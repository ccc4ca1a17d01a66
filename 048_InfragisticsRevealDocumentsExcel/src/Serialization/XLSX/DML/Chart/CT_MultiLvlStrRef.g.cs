using System;
using System.Collections.Generic;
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
    #region CT_MultiLvlStrRef
    internal class CT_MultiLvlStrRef : ISupportSetProperty
    {
        /// <remarks/>
        public string F { get; set; }

        /// <remarks/>
        public CT_MultiLvlStrData MultiLvlStrCache { get; set; }

        /// <remarks/>
        public List<CT_Extension> ExtLst { get; set; }

        #region ISupportSetProperty Members
        /// <remarks/>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.f:
                    this.F = value as string;
                    break;
                case ElementPropertyIds.multiLvlStrCache:
                    this.MultiLvlStrCache = value as CT_MultiLvlStrData;
                    break;
                case ElementPropertyIds.extLst:
                    this.ExtLst = value as CT_ExtensionList;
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
