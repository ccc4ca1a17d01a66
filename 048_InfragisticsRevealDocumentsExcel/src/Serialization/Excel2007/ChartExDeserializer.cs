/*
 * Constructs the chart deserializer, one part of a partial class, holding the workbook reached
 * through the given part manager.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {
        #region Constructor

        public ChartExDeserializer(ObjectModelChartExPartManager partManager)
        {
            // A null part manager, or a null document manager on it, throws here before Workbook
            // is set.
            Workbook = partManager.ExcelDocumentManager.Workbook;
        }

        #endregion //Constructor
    }
}
