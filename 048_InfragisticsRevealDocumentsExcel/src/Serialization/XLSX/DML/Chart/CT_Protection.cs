/*
 * Holds a chart's five protection flags: chart object, data, formatting, selection and user
 * interface. Each is stored as a CT_Boolean when the parser reports its property id. A flag that
 * was never reported stays null, so callers must tell an absent setting apart from a false one.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using System;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_Protection : ISupportSetProperty
    {
        /// <summary>
        /// All five fields start null, because the constructor sets none of them.
        /// </summary>
        private CT_Boolean chartObjectField;
        private CT_Boolean dataField;
        private CT_Boolean formattingField;
        private CT_Boolean selectionField;
        private CT_Boolean userInterfaceField;
        public CT_Protection() { }
        public CT_Boolean ChartObject {
            get { return this.chartObjectField; }
            set { this.chartObjectField = value; }
        }
        public CT_Boolean Data {
            get { return this.dataField; }
            set { this.dataField = value; }
        }
        public CT_Boolean Formatting {
            get { return this.formattingField; }
            set { this.formattingField = value; }
        }
        public CT_Boolean Selection {
            get { return this.selectionField; }
            set { this.selectionField = value; }
        }
        public CT_Boolean UserInterface {
            get { return this.userInterfaceField; }
            set { this.userInterfaceField = value; }
        }
        /// <summary>
        /// A repeated id overwrites the earlier flag, and a value that is not a CT_Boolean stores
        /// null. Any id other than the five is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.chartObject:
                    this.ChartObject = value as CT_Boolean;
                    break;
                case ElementPropertyIds.data:
                    this.Data = value as CT_Boolean;
                    break;
                case ElementPropertyIds.formatting:
                    this.Formatting = value as CT_Boolean;
                    break;
                case ElementPropertyIds.selection:
                    this.Selection = value as CT_Boolean;
                    break;
                case ElementPropertyIds.userInterface:
                    this.UserInterface = value as CT_Boolean;
                    break;
            }
        }
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
    }
}
