/*
 * Holds the properties shared by ChartEx data labels and assigns them as child values are reported
 * while reading. SetPropertyCore stores each value it recognises and returns whether it did, so a
 * caller or derived type can handle the remaining ids itself.
 */
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.Core.Supporting;
using Infragistics.Reveal.Documents.Excel.Serialization.Common.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Models;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OpenXml.XDR.DML;
using System.Collections.Generic;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Core.Supporting.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Serialization.Common.XLSX.ChartEx;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	class ChartExDataLabelBase
	{
		/// <summary>
		/// ExtLst is created here and has a private setter, so the Extension case in
		/// SetPropertyCore always has a list to append to.
		/// </summary>
		public ChartExDataLabelBase()
		{
			// default
			this.ExtLst = new List<CT_Extension>();
		}

		public CT_NumberFormat NumFmt { get; set; }
		public CT_ShapeProperties_DML SpPr { get; set; }
		public CT_TextBody_DML TxPr { get; set; }
		public CT_DataLabelVisibilities Visibility { get; set; }
		public string Separator { get; set; }
		public List<CT_Extension> ExtLst { get; private set; }

		/// <summary>
		/// Pos is not among the ids SetPropertyCore handles, so it is only set directly.
		/// </summary>
		public ST_DataLabelPos? Pos { get; set; }

		// returns true if property was handled
		public bool SetPropertyCore(ElementPropertyIds propId, object value)
		{
			// Returns false and changes nothing for any id not listed. The as casts store null
			// when the value has the wrong type, e.g. a non-string Separator becomes null, and
			// repeated ids overwrite, except Extension, which appends.
			bool result = false;
			switch (propId)
			{
				case ElementPropertyIds.NumberFormat: this.NumFmt = value as CT_NumberFormat; result = true; break;
				case ElementPropertyIds.ShapeProperties: this.SpPr = value as CT_ShapeProperties_DML; result = true; break;
				case ElementPropertyIds.TextBodyProperties: this.TxPr = value as CT_TextBody_DML; result = true; break;
				case ElementPropertyIds.SeriesElementVisibility: this.Visibility = value as CT_DataLabelVisibilities; result = true; break;
				case ElementPropertyIds.Separator: this.Separator = value as string; result = true; break;
				case ElementPropertyIds.Extension: this.ExtLst.Add(value as CT_Extension); result = true; break;
			}
			return result;
		}
	}
}
