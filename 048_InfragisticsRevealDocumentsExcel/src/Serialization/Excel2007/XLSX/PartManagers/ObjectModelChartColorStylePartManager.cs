/*
 * Handles a chart color style part in two modes. Load does not parse the part; it keeps the raw
 * bytes as BinaryData. A CT_ColorStyle context on save goes through the inherited XML save path.
 * An Excel2007ChartData captured during a chart load instead has its stored color style bytes
 * copied back verbatim. Any other context writes nothing.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelChartColorStylePartManager : ChartColorStylePartManager
	{
		public static readonly ObjectModelChartColorStylePartManager Instance = new ObjectModelChartColorStylePartManager();

		private ObjectModelChartColorStylePartManager() { }

		protected override bool ShouldWriteXmlDeclaration
		{
			get { return false; }
		}

		public override WorkItem<object> Load()
		{
			return WorkItem.FromResult((object)new BinaryData(this.PartStream.StreamToArray()));
		}

		public override WorkItem Save(object context)
		{
			CT_ColorStyle colorStyle = context as CT_ColorStyle;
			if (colorStyle != null)
				return base.Save(context);

			Excel2007ChartData chartData = context as Excel2007ChartData;
			if (chartData == null)
				return null;

			// Item2 holds the bytes captured when the chart was loaded; a chart without a stored
			// color style leaves this part empty.
			if (chartData.ColorStyle != null)
				this.PartStream.Write(chartData.ColorStyle.Item2.Buffer, 0, chartData.ColorStyle.Item2.Buffer.Length);

			return null;
		}

		protected override WorkItem SaveCore(object context)
		{
			CT_ColorStyle colorStyle = context as CT_ColorStyle;
			// Only a CT_ColorStyle context is serialized; the string is the color style root
			// namespace.
			if (colorStyle != null)
				colorStyle.Save(this, this.ExcelDocumentManager.SaveManager, this.XmlWriteManager, "http://schemas.microsoft.com/office/drawing/2012/chartStyle/colorStyle");

			return null;
		}

		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return GetExcelDocumentManager(this); }
		}

		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}
	}
}
