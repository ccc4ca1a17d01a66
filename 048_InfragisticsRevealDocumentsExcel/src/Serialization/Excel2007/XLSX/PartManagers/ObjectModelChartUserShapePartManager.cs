using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// User shape part handler for charts that only ever copies raw bytes. No object model is built
    /// from the part.
    /// </summary>
    internal sealed class ObjectModelChartUserShapePartManager : ChartUserShapePartManager
    {
        public static readonly ObjectModelChartUserShapePartManager Instance = new ObjectModelChartUserShapePartManager();

        private ObjectModelChartUserShapePartManager()
        {
        }

		/// <summary>
		/// Returns a work item which when complete, contains the loaded object
		/// </summary>
		public override WorkItem<object> Load()
        {
            return WorkItem.FromResult((object)new BinaryData(this.PartStream.StreamToArray()));
        }

        /// <summary>
        /// Saves the current object to the specified stream
        /// </summary>
        /// <param name="context">
        /// Context needed to save the data in the stream contents.
        /// </param>
        public override WorkItem Save(object context)
        {
            Excel2007ChartData chartData = context as Excel2007ChartData;
            if (chartData == null)
                return null;

            if (chartData.UserShape != null)
                this.PartStream.Write(chartData.UserShape.Item2.Buffer, 0, chartData.UserShape.Item2.Buffer.Length);

            return null;
        }
    }
}
