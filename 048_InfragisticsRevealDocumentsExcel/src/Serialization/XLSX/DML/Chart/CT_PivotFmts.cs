/*
 * Wraps a list of pivot format entries, appending each one the parser reports. Two implicit
 * conversions let code treat the wrapper and a plain List<CT_PivotFmt> interchangeably. Both
 * conversions share the same list object rather than copying it.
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
    internal class CT_PivotFmts : ISupportSetProperty
    {
        
        private System.Collections.Generic.List<CT_PivotFmt> pivotFmtField;
        
        public CT_PivotFmts()
        {
            // Allocated at construction so that SetProperty can add without a null check.
            this.pivotFmtField = new System.Collections.Generic.List<CT_PivotFmt>();
        }
        
        public System.Collections.Generic.List<CT_PivotFmt> PivotFmt
        {
            get
            {
                return this.pivotFmtField;
            }
            set
            {
                this.pivotFmtField = value;
            }
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.pivotFmt:
                    this.PivotFmt.Add(value as CT_PivotFmt);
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

        /// <summary>
        /// A null wrapper converts to null. Otherwise the wrapper's own list is returned, so edits
        /// to that list show up in the wrapper.
        /// </summary>
        public static implicit operator System.Collections.Generic.List<CT_PivotFmt>(CT_PivotFmts instance)
        {
            if ((instance == null))
                return null;
            else
                return instance.PivotFmt;
        }

        /// <summary>
        /// The new wrapper adopts the given list and discards the one its constructor allocated.
        /// Converting null gives a wrapper whose PivotFmt is null.
        /// </summary>
        public static implicit operator CT_PivotFmts(System.Collections.Generic.List<CT_PivotFmt> value)
        {
            CT_PivotFmts ins = new CT_PivotFmts();
            ins.pivotFmtField = value;
            return ins;
        }
    }
}
