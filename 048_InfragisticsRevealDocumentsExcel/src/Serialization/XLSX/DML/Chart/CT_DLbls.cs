/*
 * Models a chart's data label collection. Individual labels are appended to a lazily created list,
 * and the delete flag and extension list are kept directly. Any other property id is passed to a
 * Group_DLbls, but only if that group reports it can hold it. GetExtension scans an extension list
 * for the CT_Extension_DataLabels entry, which gives callers its extra label settings.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.DataStructures;
using System;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_DLbls : ISupportSetProperty
    {
        private List<CT_DLbl> dLblField;
        private Group_DLbls _group;
        public CT_DLbls() {
        }
        public CT_Boolean Delete { get; set; }
        /// <summary>
        /// Created on first read, so this getter never returns null and callers can add to it
        /// directly.
        /// </summary>
        public List<CT_DLbl> DLbl {
            get {
                if (dLblField == null)
                    dLblField = new List<CT_DLbl>();
                return this.dLblField;
            }
        }
        public CT_ExtensionList ExtLst { get; set; }
        public Group_DLbls Group {
            get {
                if (this._group == null)
                    this._group = new Group_DLbls();
                return _group;
            }
        }
        public void SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.delete1:
                    this.Delete = value as CT_Boolean;
                    break;
                case ElementPropertyIds.dLbl:
                    this.DLbl.Add(value as CT_DLbl);
                    break;
                case ElementPropertyIds.extLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
                // Reading Group here creates the group even when HasProperty then rejects the id.
                // Rejected ids are dropped silently.
                default:
                    if (!this.Group.HasProperty(propId))
                        break;
                    this.Group.SetProperty(propId, value);
                    break;
            }
        }
        public override string ToString() {
            Type baseType = this.GetType();
            if (baseType != null)
                return baseType.Name;
            return base.ToString();
        }
        /// <summary>
        /// Returns the first entry of type CT_Extension_DataLabels, or null when extLst is null or
        /// holds none. Later matches are ignored.
        /// </summary>
        internal static CT_Extension_DataLabels GetExtension(CT_ExtensionList extLst) {
            CT_Extension_DataLabels dataLabels = null;
            if (extLst != null) {
                foreach (CT_Extension ext in extLst.List) {
                    dataLabels = ext as CT_Extension_DataLabels;
                    if (dataLabels != null)
                        break;
                }
            }
            return dataLabels;
        }
    }
}
