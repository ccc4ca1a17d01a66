/*
 * Holds the one shared child of a legend entry, its text properties, and writes it as a txPr
 * element when it is set.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.OfficeContracts.Excel2007ContentTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using IgSchema = Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_LegendEntryData
	{
		#region Properties
		public CT_TextBody_DML TxPr
		{
			get;
			set;
		}
		#endregion //Properties

		#region Methods
		#region Serialization
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.TxPr != null)
			{
				this.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// Any other id is ignored. A TxPr value that is not a CT_TextBody_DML becomes null, after
		/// which Save writes nothing.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.TxPr:
					this.TxPr = value as CT_TextBody_DML;
					break;
			}
		}
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.TxPr:
					return true;
			}

			return false;
		}
		#endregion //Methods
	}
}
