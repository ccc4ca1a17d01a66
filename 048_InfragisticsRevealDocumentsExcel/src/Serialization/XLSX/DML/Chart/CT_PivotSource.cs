/*
 * Stores a chart's pivot source: the pivot name, a format id and an extension list, each set when
 * the parser reports the matching property id. An unknown id is ignored, and a repeated id
 * replaces the earlier value.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_PivotSource : ISupportSetProperty
    {
        private string nameField;
        private CT_UnsignedInt fmtIdField;
        private List<CT_Extension> extLstField;
        public CT_PivotSource() { }
        public string Name {
            get { return this.nameField; }
            set { this.nameField = value; }
        }
        public CT_UnsignedInt FmtId {
            get { return this.fmtIdField; }
            set { this.fmtIdField = value; }
        }
        public List<CT_Extension> ExtLst {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.name:
                    // A value that is not a string leaves Name null.
                    this.Name = value as string;
                    break;
                case ElementPropertyIds.fmtId:
                    this.FmtId = value as CT_UnsignedInt;
                    break;
                case ElementPropertyIds.extLst:
                    // Assigns the extension list object itself to ExtLst, replacing any earlier
                    // list.
                    this.ExtLst = value as CT_ExtensionList;
                    break;
            }
        }
    }
}
