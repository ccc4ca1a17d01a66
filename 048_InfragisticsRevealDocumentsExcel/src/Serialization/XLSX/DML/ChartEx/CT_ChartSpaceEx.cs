/*
 * Collects the parsed children of a chartex chart space. SetProperty is called once per child with
 * an ElementPropertyIds value and stores that child. Single-valued children such as ChartData,
 * Chart, SpPr, TxPr, ClrMapOvr and PrintSettings replace any earlier value. Format overrides and
 * extensions are appended to lists created in the constructor. Ids the switch doesn't handle are
 * ignored.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    internal class CT_ChartSpaceEx : ISupportSetProperty
    {
        public CT_ChartSpaceEx()
        {
            this.FmtOvrs = new List<CT_FormatOverride>();
            this.ExtLst = new List<CT_Extension>();
            this.NamedReferences = new Dictionary<string, NamedReference>();
        }

        /// <summary>
        /// Created empty in the constructor and, with a private setter, never replaced; it is keyed
        /// by string.
        /// </summary>
        public Dictionary<string, NamedReference> NamedReferences { get; private set; }
        /// <summary>
        /// Nothing in this class sets it, so it stays null unless a caller assigns it.
        /// </summary>
        public Excel2007ChartData Excel2007ChartData { get; set; }

        public CT_ChartData ChartData
        {
            get { return this.chartDataField; }
            set { this.chartDataField = value; }
        }
        private CT_ChartData chartDataField;

        public CT_ChartEx Chart
        {
            get { return this.chartField; }
            set { this.chartField = value; }
        }
        private CT_ChartEx chartField;

        public CT_ShapeProperties_DML SpPr { get; set; }

        public CT_TextBody_DML TxPr { get; set; }

        public CT_ColorMapping ClrMapOvr
        {
            get { return this.clrMapOvrField; }
            set { this.clrMapOvrField = value; }
        }
        private CT_ColorMapping clrMapOvrField;

        public List<CT_FormatOverride> FmtOvrs { get; private set; }

        public CT_PrintSettingsEx PrintSettings
        {
            get { return this.printSettingsField; }
            set { this.printSettingsField = value; }
        }
        private CT_PrintSettingsEx printSettingsField;

        public List<CT_Extension> ExtLst { get; private set; }

        /// <summary>
        /// The as casts store a value of the wrong type as null instead of throwing; for a
        /// single-valued slot this also clears any earlier value.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.chartData__ChartSpace:
                    this.ChartData = value as CT_ChartData;
                    break;
                case ElementPropertyIds.chart__ChartSpace:
                    this.Chart = value as CT_ChartEx;
                    break;
                case ElementPropertyIds.spPr__ChartSpace:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.txPr__ChartSpace:
                    TxPr = value as CT_TextBody_DML;
                    break;
                case ElementPropertyIds.clrMapOvr__ChartSpace:
                    this.ClrMapOvr = value as CT_ColorMapping;
                    break;
                case ElementPropertyIds.fmtOvr__ChartSpace:
                    // Each format override is appended, so three fmtOvr children leave three
                    // entries in the order they were read.
                    this.FmtOvrs.Add(value as CT_FormatOverride);
                    break;
                case ElementPropertyIds.printSettings__ChartSpace:
                    this.PrintSettings = value as CT_PrintSettingsEx;
                    break;
                case ElementPropertyIds.ext__ChartSpace:
                    this.ExtLst.Add(value as CT_Extension);
                    break;
            }
        }

        /// <summary>
        /// Reports the runtime type name, so a subclass prints its own name.
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
    }
}
