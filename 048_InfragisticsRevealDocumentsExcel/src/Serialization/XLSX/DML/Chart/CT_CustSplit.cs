/*
 * Collects the point indices of a custom pie split, appending each one reported through
 * SetProperty in document order. Its list is allocated at construction, so SecondPiePt starts
 * empty rather than null.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_CustSplit : ISupportSetProperty
    {
        
        private System.Collections.Generic.List<CT_UnsignedInt> secondPiePtField;
        
        public CT_CustSplit()
        {
            // Allocated up front because SetProperty adds without a null check. If the setter
            // replaces the list with null, the next add throws.
            this.secondPiePtField = new System.Collections.Generic.List<CT_UnsignedInt>();
        }
        
        public System.Collections.Generic.List<CT_UnsignedInt> SecondPiePt
        {
            get
            {
                return this.secondPiePtField;
            }
            set
            {
                this.secondPiePtField = value;
            }
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.secondPiePt:
                    // Repeated ids accumulate. A value that is not a CT_UnsignedInt is added as
                    // null.
                    this.SecondPiePt.Add(value as CT_UnsignedInt);
                    break;
            }
        }
        
        public override string ToString()
        {
            Type baseType = this.GetType();
            if ((baseType != null))
            {
                return baseType.Name;
            }
            return base.ToString();
        }
    }
}
