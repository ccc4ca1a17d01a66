/*
 * Holds multi-level string data: a point count, an extension list and an ordered list of levels,
 * each level filled by its own parser callbacks. SetProperty is an explicit interface member, so
 * it can only be reached through an ISupportSetProperty reference.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using System.Collections.Generic;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_MultiLvlStrData : ISupportSetProperty {
        private List<CT_Lvl> _lvl;
        public CT_UnsignedInt PtCount { get; set; }
        /// <summary>
        /// Created on first read and never replaced, since there is no setter. Levels appear in the
        /// order the parser reports them.
        /// </summary>
        public List<CT_Lvl> Lvl {
            get {
                if (_lvl == null)
                    _lvl = new List<CT_Lvl>();
                return _lvl;
            }
        }
        public CT_ExtensionList ExtLst { get; set; }
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value) {
            switch (propId) {
                case ElementPropertyIds.lvl:
                    CT_Lvl lvl = value as CT_Lvl;
                    Lvl.Add(lvl);
                    break;
                case ElementPropertyIds.extLst:
                    ExtLst = value as CT_ExtensionList;
                    break;
                case ElementPropertyIds.ptCount:
                    // Stored as reported. The code here does not compare it with the actual number
                    // of points in the levels.
                    PtCount = value as CT_UnsignedInt;
                    break;
            }
        }
    }
}
