/*
 * Holds the children shared by chart series elements: index, order, series text and shape
 * properties. SetProperty stores a value by its property id, and HasProperty reports true for
 * those four ids only. Save writes the ones that are set in a fixed order.
 */
using Infragistics.Documents;
using Infragistics.Documents.IO;
using Infragistics.Drawing;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;
using IgSchema = Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;
using Ig = Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.OfficeContracts.Excel2007ContentTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_SerShared
	{
		public EG_SerShared()
		{
		}
		public IgSchema.CT_UnsignedInt Idx
		{
			get;
			set;
		}

		public IgSchema.CT_UnsignedInt Order
		{
			get;
			set;
		}

		public IgSchema.CT_SerTx Tx
		{
			get;
			set;
		}

		public CT_ShapeProperties_DML SpPr
		{
			get;
			set;
		}

		#region Methods
		#region Serialization
		/// <summary>
		/// Writes idx, order, tx, spPr in that order, skipping nulls. For example, a series with
		/// only Idx and SpPr set produces idx followed by spPr.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Idx != null)
			{
				this.Idx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/idx", "c");
			}

			if (this.Order != null)
			{
				this.Order.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/order", "c");
			}

			if (this.Tx != null)
			{
				this.Tx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx");
			}

			if (this.SpPr != null)
			{
				this.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// Idx and Order are both CT_UnsignedInt, so only the id decides which slot a value fills.
		/// A value of another type stores null. A repeated id overwrites the earlier value.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.Idx:
					this.Idx = value as IgSchema.CT_UnsignedInt;
					break;

				case ElementPropertyIds.Order:
					this.Order = value as IgSchema.CT_UnsignedInt;
					break;

				case ElementPropertyIds.Tx:
					this.Tx = value as IgSchema.CT_SerTx;
					break;

				case ElementPropertyIds.SpPr:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;
			}
		}
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.Idx:
				case ElementPropertyIds.Order:
				case ElementPropertyIds.Tx:
				case ElementPropertyIds.SpPr:
					return true;
			}

			return false;
		}
		#endregion //Methods
	}
}
