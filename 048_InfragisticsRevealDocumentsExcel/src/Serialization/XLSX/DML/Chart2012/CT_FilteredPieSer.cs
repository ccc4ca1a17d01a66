/*
 * Wraps one pie series from the Chart namespace so it can be filled by property id through
 * ISupportSetProperty. The wrapper has no other state, and Ser stays null until a Ser id arrives.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_FilteredPieSer : ISupportSetProperty
	{
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieSer serField;

        public CT_FilteredPieSer()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_PieSer Ser
		{
			get { return this.serField; }
			set { this.serField = value; }
		}

        /// <summary>
        /// Only the Ser id is handled. A second Ser call replaces the first, and a value that is
        /// not a CT_PieSer stores null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Ser:
                    Ser = value as Chart.CT_PieSer;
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
