/*
 * Holds one pivot format entry of a chart: an index plus shape, text, marker and data-label
 * formatting, and extensions. CT_Chart keeps these entries in its PivotFmts list. SetProperty
 * stores each incoming value by property id.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_PivotFmt : ISupportSetProperty
	{
		#region Fields

		private CT_UnsignedInt idxField;
		private CT_ShapeProperties_DML spPrField;
		private CT_TextBody_DML txPrField;
		private CT_Marker_Chart markerField;
		private CT_DLbl dLblField;
		private List<CT_Extension> extLstField;

		#endregion // Fields

		#region Properties

		public CT_UnsignedInt Idx
		{
			get { return this.idxField; }
			set { this.idxField = value; }
		}

		public CT_ShapeProperties_DML SpPr
		{
			get { return this.spPrField; }
			set { this.spPrField = value; }
		}

		public CT_TextBody_DML TxPr
		{
			get { return this.txPrField; }
			set { this.txPrField = value; }
		}

		public CT_Marker_Chart Marker
		{
			get { return this.markerField; }
			set { this.markerField = value; }
		}

		public CT_DLbl DLbl
		{
			get { return this.dLblField; }
			set { this.dLblField = value; }
		}

		public List<CT_Extension> ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}

		#endregion // Properties

		#region ISupportSetProperty
		/// <summary>
		/// Every child here is single-valued, so a later call with the same id replaces the earlier
		/// value. Ids not listed are ignored, and, unlike the series and chart types, there is no
		/// shared group to forward them to.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{
                // CT_PivotFmt specific properties
				case ElementPropertyIds.idx:
					// The as cast turns a value of another type into null, so such a call clears
					// the field rather than failing.
					this.Idx = value as CT_UnsignedInt;
					break;
				case ElementPropertyIds.spPr_Chart:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;
				case ElementPropertyIds.txPr_Chart:
					this.TxPr = value as CT_TextBody_DML;
					break;
				case ElementPropertyIds.marker:
					this.Marker = value as CT_Marker_Chart;
					break;
				case ElementPropertyIds.dLbl:
					this.DLbl = value as CT_DLbl;
					break;
				case ElementPropertyIds.extLst:
					// Accepted only as a CT_ExtensionList; any other type leaves ExtLst null.
					this.ExtLst = value as CT_ExtensionList;
					break;
			}
		}
		#endregion //ISupportSetProperty

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			// Yields the runtime type's simple name, e.g. "CT_PivotFmt".
			return itemType.Name;
		}
		#endregion // ToString
	}
}
