/*
 * Holds one entry of a data label field table: a TxfldGUID string, an F string and a
 * DlblFieldTableCache of string data. Each is filled through ISupportSetProperty.SetProperty and
 * stays null until set. The class does nothing beyond storing these values.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_DataLabelFieldTableEntry : ISupportSetProperty
	{
        private string txfldGUIDField;
        private string fField;
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_StrData dlblFieldTableCacheField;

        public CT_DataLabelFieldTableEntry()
        {
        }

        public string TxfldGUID
		{
			get { return this.txfldGUIDField; }
			set { this.txfldGUIDField = value; }
		}

        public string F
		{
			get { return this.fField; }
			set { this.fField = value; }
		}

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_StrData DlblFieldTableCache
		{
			get { return this.dlblFieldTableCacheField; }
			set { this.dlblFieldTableCacheField = value; }
        }

        /// <summary>
        /// Handles three ids. Because of the as-casts, a wrong-typed value stores null, a repeated
        /// id overwrites the earlier value, and any other id is ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.DlblFieldTableCache:
                    this.DlblFieldTableCache = value as Chart.CT_StrData;
                    break;
                case ElementPropertyIds.F:
                    this.F = value as string;
                    break;
                case ElementPropertyIds.TxfldGUID:
                    this.TxfldGUID = value as string;
                    break;
            }
        }

        /// <summary>
        /// Reports the simple type name rather than the full namespace path.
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
