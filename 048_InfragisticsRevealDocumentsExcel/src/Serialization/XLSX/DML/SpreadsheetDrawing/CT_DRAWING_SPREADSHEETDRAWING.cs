/*
 * Wraps the anchor group of a spreadsheet drawing and creates that group lazily the first time it
 * is read.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.SpreadsheetDrawing
{
    internal class CT_Drawing_SpreadsheetDrawing
    {
        EG_Anchor_SpreadsheetDrawing _group;

        public CT_Drawing_SpreadsheetDrawing()
        {
        }
        /// <summary>
        /// Has no setter and never returns null. The first get creates an empty
        /// EG_Anchor_SpreadsheetDrawing, and later gets return that same instance, so callers set
        /// anchors on the returned object.
        /// </summary>
        public EG_Anchor_SpreadsheetDrawing Group
        {
            get
            {
                if (_group == null)
                {
                    _group = new EG_Anchor_SpreadsheetDrawing();
                }
                return _group;
            }
        }

        public override string ToString()
        {
            Type t = this.GetType();
            if (t == null)
                return base.ToString();

            return t.Name;
        }
    }
}
