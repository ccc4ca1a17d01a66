/*
 * Holds the label shown for a chart's display units: its layout, text, shape properties and
 * text-body properties. SetProperty is the only member that fills these from parsed child
 * elements, matching each one by property id. The class itself does not serialize anything.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using System.Linq.Expressions;
	using System.Runtime.CompilerServices;
 
    // CT_DispUnitsLbl  
	internal class CT_DispUnitsLbl : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
	{
		
		private CT_Layout layoutField;

		private CT_Tx txField;

		private CT_ShapeProperties_DML spPrField;

		private CT_TextBody_DML txPrField;
		public CT_DispUnitsLbl()
		{
		
		}
		/// <remarks/>
		public CT_Layout Layout 
		{
			get { return this.layoutField; }
			set { this.layoutField = value; }
		}

		/// <remarks/>
		public CT_Tx Tx 
		{
			get { return this.txField; }
			set { this.txField = value; }
		}

		/// <remarks/>
		public CT_ShapeProperties_DML SpPr 
		{
			get { return this.spPrField; }
			set { this.spPrField = value; }
		}

		/// <remarks/>
		public CT_TextBody_DML TxPr 
		{
			get { return this.txPrField; }
			set { this.txPrField = value; }
		}
		/// <summary>
		/// Values are cast with as, so a mismatched type stores null. Unknown ids fall through the
		/// switch and are ignored, which leaves the existing values unchanged.
		/// </summary>
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core
.ElementPropertyIds propId, object value)
		{
			switch (propId)
			{

				case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_Layout: // 876
					{
						this.Layout = value as CT_Layout;
					}
					return;
				case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_Tx: // 1776
					{
						this.Tx = value as CT_Tx;
					}
					return;
				case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_SpPr: // 1570
					{
						this.SpPr = value as CT_ShapeProperties_DML;
					}
					return;
				case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_TxPr: // 1783
					{
						this.TxPr = value as CT_TextBody_DML;
					}
					return;
			}
		}
		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}
}
