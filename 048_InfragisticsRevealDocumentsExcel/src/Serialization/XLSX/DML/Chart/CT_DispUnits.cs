/*
 * Holds a chart's display-unit settings: a custom unit value, a built-in unit, an optional
 * display-unit label and an extension list. Parsed child elements arrive through the explicit
 * ISupportSetProperty.SetProperty implementation, which routes each one by property id into the
 * matching property. The class itself neither reads nor writes XML.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System.Collections.Generic;
	using System.Collections.Generic;
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
 
    // CT_DispUnits  
	internal class CT_DispUnits : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
	{
		
		private object itemField;

		private CT_DispUnitsLbl dispUnitsLblField;

		private System.Collections.Generic.List<CT_Extension> extLstField;
		public CT_DispUnits()
		{
		
		}
        public CT_Double CustUnit { get; set; }
        public CT_BuiltInUnit BuiltInUnit { get; set; }
		/// <remarks/>
		public object Item 
		{
			get { return this.itemField; }
			set { this.itemField = value; }
		}

		/// <remarks/>
		public CT_DispUnitsLbl DispUnitsLbl 
		{
			get { return this.dispUnitsLblField; }
			set { this.dispUnitsLblField = value; }
		}

		/// <remarks/>
		public System.Collections.Generic.List<CT_Extension> ExtLst 
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
 
		

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
        /// <summary>
        /// Implemented explicitly, so this method is reachable only through an ISupportSetProperty
        /// reference. Each value is cast with as, so a mismatched type stores null. Ids other than
        /// the four listed are ignored without error.
        /// </summary>
        void Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty.SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core
    .ElementPropertyIds propId, object value)
        {
            switch (propId)
            {

                case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_CustUnit: // 375
                    {
                        // CustUnit and BuiltInUnit are stored independently, so setting one does
                        // not clear the other.
                        this.CustUnit = value as CT_Double;
                    }
                    return;
                case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_BuiltInUnit: // 187
                    {
                        this.BuiltInUnit = value as CT_BuiltInUnit;
                    }
                    return;
                case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_DispUnitsLbl: // 492
                    {
                        this.DispUnitsLbl = value as CT_DispUnitsLbl;
                    }
                    return;
                case Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.a_ExtLst: // 601
                    {
                        this.ExtLst = value as CT_ExtensionList;
                    }
                    return;
            }
        }
	}
}
