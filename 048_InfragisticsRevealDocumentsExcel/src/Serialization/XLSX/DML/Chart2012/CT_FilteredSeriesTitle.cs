/*
 * Wraps one CT_Tx value from the Chart namespace, filled by property id through
 * ISupportSetProperty. The wrapper has no other state, and the value stays null until a Tx id
 * arrives.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_FilteredSeriesTitle : ISupportSetProperty
	{
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Tx _tx;

        public CT_FilteredSeriesTitle()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Tx Tx
		{
			get { return this._tx; }
			set { this._tx = value; }
		}

        /// <summary>
        /// Only the Tx id is handled. A repeated call replaces the earlier value, and a value of
        /// another type stores null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Tx:
                    Tx = value as Chart.CT_Tx;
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
