/*
 * Holds the up/down bars element that CT_LineChart and CT_StockChart keep. CT_UpDownBars stores a
 * gap width, the formatting of the up bars and the down bars, and an extension list. Each
 * CT_UpDownBar carries only its shape properties. A loader fills both classes through SetProperty,
 * and each id replaces whatever was stored before. Ids that neither class knows are ignored, since
 * neither has a default branch or a shared group to forward them to.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.Excel.Charts;
using ChartSeries = Infragistics.Reveal.Documents.Excel.Charts.Series;
using Infragistics.Reveal.Documents.OfficeOpenXml.Utilities;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.StyleFormat;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_UpDownBars : ISupportSetProperty
	{
		/// <summary>
		/// Stays null until SetProperty supplies a gap width.
		/// </summary>
		private CT_GapAmount gapWidthField;
		
		private CT_UpDownBar upBarsField;
		
		private CT_UpDownBar downBarsField;

		private System.Collections.Generic.List<CT_Extension> extLstField;

	    public CT_UpDownBars()
	    {
	    }
	    
		public CT_GapAmount GapWidth
		{
			get
			{
				return this.gapWidthField;
			}
			set
			{
				this.gapWidthField = value;
			}
		}
		
		public CT_UpDownBar UpBars
		{
			get
			{
				return this.upBarsField;
			}
			set
			{
				this.upBarsField = value;
			}
		}
		
		public CT_UpDownBar DownBars
		{
			get
			{
				return this.downBarsField;
			}
			set
			{
				this.downBarsField = value;
			}
		}
		
		public System.Collections.Generic.List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}

        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                // A value whose type does not match the target property is stored as null by the
                // as cast.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.GapWidth :
                    this.GapWidth = value as CT_GapAmount;
                    break;

                // Up bars and down bars share the CT_UpDownBar type; which slot a value lands in
                // depends only on the property id.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.UpBars :
                    this.UpBars = value as CT_UpDownBar;
                    break;

                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DownBars :
                    this.DownBars = value as CT_UpDownBar;
                    break;
                // A value that is not a CT_ExtensionList is stored as null.
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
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

    /// <summary>
    /// Formatting holder for one set of bars, either up or down, depending on which CT_UpDownBars
    /// property references it.
    /// </summary>
    internal class CT_UpDownBar : ISupportSetProperty
    {
        private CT_ShapeProperties_DML spPrField;

        public CT_UpDownBar()
        {
        }

        public CT_ShapeProperties_DML SpPr
        {
            get
            {
                return this.spPrField;
            }
            set
            {
                this.spPrField = value;
            }
        }

        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            // Only shape properties are accepted; every other id is dropped, and a later SpPr
            // replaces an earlier one.
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.SpPr:
                    this.SpPr = value as CT_ShapeProperties_DML;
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
