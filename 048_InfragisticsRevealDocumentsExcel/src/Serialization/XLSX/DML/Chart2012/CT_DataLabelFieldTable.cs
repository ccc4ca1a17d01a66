using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	/// <summary>
	/// Collects data label field table entries; the list starts null and is created when the first entry arrives.
	/// </summary>
	internal class CT_DataLabelFieldTable : ISupportSetProperty
	{
        private List<CT_DataLabelFieldTableEntry> dlblFTEntryField;

        public CT_DataLabelFieldTable()
        {
        }

        public List<CT_DataLabelFieldTableEntry> DlblFTEntry
		{
			get { return this.dlblFTEntryField; }
			set { this.dlblFTEntryField = value; }
		}

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.DlblFTEntry:
                    // Adds to the existing list, creating it when the first entry arrives.
                    // A value of the wrong type is added as null.
                    if (this.DlblFTEntry == null)
                        this.DlblFTEntry = new List<CT_DataLabelFieldTableEntry>();
                    this.DlblFTEntry.Add(value as Chart2012.CT_DataLabelFieldTableEntry);
                    break;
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
