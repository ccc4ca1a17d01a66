/*
 * Holds an F string and a DlblRangeCache of string data from the Chart namespace, both filled
 * through ISupportSetProperty. Each stays null until its id arrives.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_SeriesDataLabelsRange : ISupportSetProperty
	{
        private string fField;
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_StrData dlblRangeCacheField;

        public CT_SeriesDataLabelsRange()
        {
        }

        public string F
		{
			get { return this.fField; }
			set { this.fField = value; }
		}

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_StrData DlblRangeCache
		{
			get { return this.dlblRangeCacheField; }
			set { this.dlblRangeCacheField = value; }
		}

        /// <summary>
        /// Handles only the DlblRangeCache and F ids. Because of the as-casts, a wrong-typed value
        /// stores null and a repeated id overwrites the earlier value. Any other id is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.DlblRangeCache:
                    DlblRangeCache = value as Chart.CT_StrData;
                    break;
                case ElementPropertyIds.F:
                    F = value as string;
                    break;
            }
        }

        /// <summary>
        /// Returns the simple type name.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();
            if (t == null)
                return base.ToString();

            return t.Name;
        }
    }
}
