/*
 * Wraps one area series from the Chart namespace so it can be filled by property id through
 * ISupportSetProperty. The wrapper has no other state, and Ser stays null until a Ser id arrives.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_FilteredAreaSer : ISupportSetProperty
	{
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaSer serField;

        public CT_FilteredAreaSer()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AreaSer Ser
		{
			get { return this.serField; }
			set { this.serField = value; }
        }

        /// <summary>
        /// Only the Ser id is handled. A second Ser call replaces the first, and a value that is
        /// not a CT_AreaSer stores null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Ser:
                    Ser = value as Chart.CT_AreaSer;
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
