/*
 * Holds the child elements common to chart axes and writes them as chart XML. SetProperty stores
 * each incoming value under the slot chosen by its ElementPropertyIds key. HasProperty answers
 * true for the same ids, and false for any other. Save walks all sixteen slots in a fixed sequence
 * and writes only the non-null ones. An axis that has no values set writes nothing at all.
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
	internal class EG_AxShared
	{
		public EG_AxShared()
		{
		}

		public IgSchema.CT_UnsignedInt AxId
		{
			get;
			set;
		}

		public IgSchema.CT_Scaling Scaling
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean Delete
		{
			get;
			set;
		}

		public IgSchema.CT_AxPos AxPos
		{
			get;
			set;
		}

		public IgSchema.CT_ChartLines MajorGridlines
		{
			get;
			set;
		}

		public IgSchema.CT_ChartLines MinorGridlines
		{
			get;
			set;
		}

		public IgSchema.CT_Title Title
		{
			get;
			set;
		}

		public IgSchema.CT_NumFmt_Chart NumFmt
		{
			get;
			set;
		}

		public IgSchema.CT_TickMark MajorTickMark
		{
			get;
			set;
		}

		public IgSchema.CT_TickMark MinorTickMark
		{
			get;
			set;
		}

		public IgSchema.CT_TickLblPos TickLblPos
		{
			get;
			set;
		}

		public CT_ShapeProperties_DML SpPr
		{
			get;
			set;
		}

		public CT_TextBody_DML TxPr
		{
			get;
			set;
		}

		public IgSchema.CT_UnsignedInt CrossAx
		{
			get;
			set;
		}

		/// <summary>
		/// Crosses and CrossesAt are separate slots. If both are set, Save writes both, crosses
		/// first.
		/// </summary>
		public IgSchema.CT_Crosses Crosses
		{
			get;
			set;
		}
		public IgSchema.CT_Double CrossesAt
		{
			get;
			set;
		}

		#region Methods
		#region Serialization
		/// <summary>
		/// Each of the sixteen checks writes one element under the chart namespace, in the order
		/// shown. For example, with only AxId, AxPos and CrossAx set, the output is axId, axPos,
		/// crossAx, and the thirteen null slots are skipped. Moving a block changes the element
		/// order of the produced XML.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.AxId != null)
			{
				// The calls that pass the extra "c" argument are the ones on CT_UnsignedInt,
				// CT_Boolean and CT_Double values: axId, delete, crossAx and crossesAt.
				this.AxId.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c");
			}

			if (this.Scaling != null)
			{
				this.Scaling.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scaling");
			}

			if (this.Delete != null)
			{
				this.Delete.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/delete", "c");
			}

			if (this.AxPos != null)
			{
				this.AxPos.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axPos");
			}

			if (this.MajorGridlines != null)
			{
				this.MajorGridlines.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/majorGridlines");
			}

			if (this.MinorGridlines != null)
			{
				this.MinorGridlines.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/minorGridlines");
			}

			if (this.Title != null)
			{
				this.Title.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/title");
			}

			if (this.NumFmt != null)
			{
				this.NumFmt.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numFmt");
			}

			if (this.MajorTickMark != null)
			{
				this.MajorTickMark.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/majorTickMark");
			}

			if (this.MinorTickMark != null)
			{
				this.MinorTickMark.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/minorTickMark");
			}

			if (this.TickLblPos != null)
			{
				this.TickLblPos.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tickLblPos");
			}

			if (this.SpPr != null)
			{
				this.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			}

			if (this.TxPr != null)
			{
				this.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");
			}

			if (this.CrossAx != null)
			{
				this.CrossAx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/crossAx", "c");
			}

			if (this.Crosses != null)
			{
				this.Crosses.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/crosses");
			}

			if (this.CrossesAt != null)
			{
				this.CrossesAt.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/crossesAt", "c");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// Several slots share a type: AxId and CrossAx are both CT_UnsignedInt, the two gridline
		/// slots are CT_ChartLines, and the two tick mark slots are CT_TickMark. Only the id
		/// decides which slot a value fills. A value of the wrong type is stored as null through
		/// "as", which clears that slot.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.AxId:
					this.AxId = value as IgSchema.CT_UnsignedInt;
					break;

				case ElementPropertyIds.Scaling:
					this.Scaling = value as IgSchema.CT_Scaling;
					break;

				case ElementPropertyIds.Delete:
					this.Delete = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.AxPos:
					this.AxPos = value as IgSchema.CT_AxPos;
					break;

				case ElementPropertyIds.MajorGridlines:
					this.MajorGridlines = value as IgSchema.CT_ChartLines;
					break;

				case ElementPropertyIds.MinorGridlines:
					this.MinorGridlines = value as IgSchema.CT_ChartLines;
					break;

				case ElementPropertyIds.Title:
					this.Title = value as IgSchema.CT_Title;
					break;

				case ElementPropertyIds.NumFmt:
					this.NumFmt = value as IgSchema.CT_NumFmt_Chart;
					break;

				case ElementPropertyIds.MajorTickMark:
					this.MajorTickMark = value as IgSchema.CT_TickMark;
					break;

				case ElementPropertyIds.MinorTickMark:
					this.MinorTickMark = value as IgSchema.CT_TickMark;
					break;

				case ElementPropertyIds.TickLblPos:
					this.TickLblPos = value as IgSchema.CT_TickLblPos;
					break;

				case ElementPropertyIds.SpPr:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;

				case ElementPropertyIds.TxPr:
					this.TxPr = value as CT_TextBody_DML;
					break;

				case ElementPropertyIds.CrossAx:
					this.CrossAx = value as IgSchema.CT_UnsignedInt;
					break;

				case ElementPropertyIds.Crosses:
					this.Crosses = value as IgSchema.CT_Crosses;
					break;

				case ElementPropertyIds.CrossesAt:
					this.CrossesAt = value as IgSchema.CT_Double;
					break;
			}
		}
		/// <summary>
		/// Lists the same sixteen ids that SetProperty handles. Keeping the two switches in step
		/// keeps HasProperty true exactly for the ids that SetProperty stores.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.AxId:
				case ElementPropertyIds.Scaling:
				case ElementPropertyIds.Delete:
				case ElementPropertyIds.AxPos:
				case ElementPropertyIds.MajorGridlines:
				case ElementPropertyIds.MinorGridlines:
				case ElementPropertyIds.Title:
				case ElementPropertyIds.NumFmt:
				case ElementPropertyIds.MajorTickMark:
				case ElementPropertyIds.MinorTickMark:
				case ElementPropertyIds.TickLblPos:
				case ElementPropertyIds.SpPr:
				case ElementPropertyIds.TxPr:
				case ElementPropertyIds.CrossAx:
				case ElementPropertyIds.Crosses:
				case ElementPropertyIds.CrossesAt:
					return true;
			}

			return false;
		}
		#endregion //Methods
	}
}
