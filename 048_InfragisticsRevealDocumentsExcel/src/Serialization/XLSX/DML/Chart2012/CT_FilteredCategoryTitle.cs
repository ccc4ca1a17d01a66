/*
 * Wraps one CT_AxDataSource from the Chart namespace as Cat, filled by property id through
 * ISupportSetProperty. The wrapper has no other state, and Cat stays null until a Cat id arrives.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_FilteredCategoryTitle : ISupportSetProperty
	{
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AxDataSource catField;

        public CT_FilteredCategoryTitle()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_AxDataSource Cat
		{
			get { return this.catField; }
			set { this.catField = value; }
		}

        /// <summary>
        /// Only the Cat id is handled. A repeated Cat call replaces the earlier value, and a value
        /// that is not a CT_AxDataSource stores null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Cat:
                    Cat = value as Chart.CT_AxDataSource;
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
