/*
 * Holds a collection of band format entries for a chart. The parser fills it one entry at a time
 * through SetProperty. The list stays null until the first entry arrives, so an element with no
 * children leaves BandFmt null rather than empty.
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
    internal class CT_BandFmts : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until SetProperty sees the first bandFmt id or the setter assigns a list. The
        /// constructor does not create it.
        /// </summary>
        private System.Collections.Generic.List<CT_BandFmt> bandFmtField;
        
        public CT_BandFmts()
        {
        }
        
        public System.Collections.Generic.List<CT_BandFmt> BandFmt
        {
            get
            {
                return this.bandFmtField;
            }
            set
            {
                this.bandFmtField = value;
            }
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.bandFmt:
                    // The list is created on demand, so each bandFmt child is appended in arrival
                    // order. A value that is not a CT_BandFmt is still added, as a null entry.
                    if (this.BandFmt == null)
                        this.BandFmt = new System.Collections.Generic.List<CT_BandFmt>();
                    this.BandFmt.Add(value as CT_BandFmt);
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
