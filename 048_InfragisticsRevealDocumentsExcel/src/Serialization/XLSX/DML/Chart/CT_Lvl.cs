/*
 * Holds one level of string points in multi-level category data, appending each point reported
 * through SetProperty. The list is created on the first point, so a level with no points keeps Pt
 * null.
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
    internal class CT_Lvl : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until the first pt id arrives or the setter assigns a list.
        /// </summary>
        private System.Collections.Generic.List<CT_StrVal> ptField;
        
        public CT_Lvl()
        {
        }
        
        public System.Collections.Generic.List<CT_StrVal> Pt
        {
            get
            {
                return this.ptField;
            }
            set
            {
                this.ptField = value;
            }
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.pt:
                    // The list is created on demand and points keep document order. A value that
                    // is not a CT_StrVal is stored as null.
                    if (this.Pt == null)
                        this.Pt = new System.Collections.Generic.List<CT_StrVal>();
                    this.Pt.Add(value as CT_StrVal);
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
