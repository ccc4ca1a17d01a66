/*
 * Does the same job as the color style manager, for the chart style part. Load keeps the raw part
 * bytes as BinaryData. A CT_ChartStyle context on save goes through the inherited XML save path.
 * An Excel2007ChartData from a chart load has its stored style bytes copied back unchanged. Any
 * other context writes nothing.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelChartStylePartManager : ChartStylePartManager
	{
		public static readonly ObjectModelChartStylePartManager Instance = new ObjectModelChartStylePartManager();

		private ObjectModelChartStylePartManager() { }

		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return GetExcelDocumentManager(this); }
		}

		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			// A direct cast; it throws InvalidCastException if the owning manager is not the
			// object-model document manager.
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		public override WorkItem<object> Load()
		{
			return WorkItem.FromResult((object)new BinaryData(this.PartStream.StreamToArray()));
		}

		protected override WorkItem SaveCore(object context)
		{
			CT_ChartStyle chartStyle = context as CT_ChartStyle;
			// Other contexts produce no XML; the string is the chart style root namespace.
			if (chartStyle != null)
				chartStyle.Save(this, this.ExcelDocumentManager.SaveManager, this.XmlWriteManager, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/chartStyle");

			return null;
		}

		public override WorkItem Save(object context)
		{
			CT_ChartStyle chartStyle = context as CT_ChartStyle;
			if (chartStyle != null)
				return base.Save(context);

			Excel2007ChartData chartData = context as Excel2007ChartData;
			if (chartData == null)
				return null;

			// Item2 holds the captured bytes; a chart loaded without a style part leaves this part
			// empty.
			if (chartData.Style != null)
				this.PartStream.Write(chartData.Style.Item2.Buffer, 0, chartData.Style.Item2.Buffer.Length);

			return null;
		}

		protected override bool ShouldWriteXmlDeclaration
		{
			get { return false; }
		}
	}
}
