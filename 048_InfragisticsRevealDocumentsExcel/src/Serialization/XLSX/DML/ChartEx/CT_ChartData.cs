/*
 * Holds the chart-data part of a chartex chart space as it is read. SetProperty sends each parsed
 * child, by property id, into the Data list, the extension list or the single ExternalData slot.
 */
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class CT_ChartData : ISupportSetProperty
    {
        public CT_ChartData()
        {
            this.ExtLst = new List<CT_Extension>();
            this.Data = new List<CT_Data>();
        }
        public CT_ExternalDataEx ExternalData { get; set; }
        public List<CT_Data> Data { get; private set; }

        /// <summary>
        /// Series-to-data lookup with a public setter; the constructor doesn't create it, so it
        /// stays null until something assigns it.
        /// </summary>
        public Dictionary<Series, CT_Data> DataBySeries { get; set; }

        // ExternalData is a different class for Chart Ex.

        public List<CT_Extension> ExtLst { get; private set; }

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.data__ChartData:
                    // Repeated data entries pile up in read order; a value that isn't a CT_Data
                    // becomes a null entry through the as cast.
                    this.Data.Add(value as CT_Data);
                    break;

                case ElementPropertyIds.ext__ChartData:
                    this.ExtLst.Add(value as CT_Extension);
                    break;

                case ElementPropertyIds.externalData__ChartData:
                    this.ExternalData = value as CT_ExternalDataEx;
                    break;
            }
        }

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
    }
}
