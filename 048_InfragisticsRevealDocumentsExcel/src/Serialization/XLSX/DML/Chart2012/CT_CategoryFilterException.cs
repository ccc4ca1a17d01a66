/*
 * Holds the values collected for one category filter exception: an Sqref string plus SpPr,
 * Explosion, InvertIfNegative, Bubble3D, Marker and DLbl values. It implements
 * ISupportSetProperty, so a caller fills it one property id at a time. The class only stores what
 * it is given and does no writing itself. Every member starts null until it is assigned.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_CategoryFilterException : ISupportSetProperty
	{
		private string sqrefField;
		private CT_ShapeProperties_DML spPrField;
		private CT_UnsignedInt explosionField;
		private CT_Boolean invertIfNegativeField;
		private CT_Boolean bubble3DField;
		/// <summary>
		/// Marker and DLbl are fully qualified because their types come from the Chart namespace,
		/// not Chart2012.
		/// </summary>
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Marker_Chart markerField;
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbl dLblField;

		public string Sqref
		{
			get { return this.sqrefField; }
			set { this.sqrefField = value; }
		}

        public CT_ShapeProperties_DML SpPr
		{
			get { return this.spPrField; }
			set { this.spPrField = value; }
		}

        public CT_UnsignedInt Explosion
		{
			get { return this.explosionField; }
			set { this.explosionField = value; }
		}

        public CT_Boolean InvertIfNegative
		{
			get { return this.invertIfNegativeField; }
			set { this.invertIfNegativeField = value; }
        }

        public CT_Boolean Bubble3D
        {
            get { return this.bubble3DField; }
            set { this.bubble3DField = value; }
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_Marker_Chart Marker
		{
			get { return this.markerField; }
			set { this.markerField = value; }
		}

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbl DLbl
		{
			get { return this.dLblField; }
			set { this.dLblField = value; }
        }

        #region ISupportSetProperty Members

        /// <summary>
        /// Each id sets exactly one member through an as-cast. A value of another type stores null,
        /// overwriting any earlier value, and a repeated id keeps only the last value. Ids outside
        /// these seven are ignored without error.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Sqref:
                    this.Sqref = value as string;
                    break;
                case ElementPropertyIds.SpPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
                    break;
                case ElementPropertyIds.Explosion:
                    this.Explosion = value as CT_UnsignedInt;
                    break;
                case ElementPropertyIds.InvertIfNegative:
                    this.InvertIfNegative = value as CT_Boolean;
                    break;
                case ElementPropertyIds.Bubble3D:
                    this.Bubble3D = value as CT_Boolean;
                    break;
                case ElementPropertyIds.Marker:
                    this.Marker = value as Chart.CT_Marker_Chart;
                    break;
                case ElementPropertyIds.DLbl:
                    this.DLbl = value as Chart.CT_DLbl;
                    break;
            }
        }

        #endregion

        /// <summary>
        /// Returns the runtime type's simple name, for example CT_CategoryFilterException. Every
        /// Chart2012 holder here overrides ToString the same way, so debugger and log output show
        /// the element kind.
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
