/*
 * Provides one shared part manager that adds only the Open XML content type for a workbook's main
 * spreadsheet part to its base behaviour.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelWorkbookPartManager : ObjectModelWorkbookPartManagerBase
    {
        /// <summary>
        /// Private, so Instance is the only object of this type.
        /// </summary>
        private ObjectModelWorkbookPartManager()
        {
        }

        public static readonly ObjectModelWorkbookPartManager Instance = new ObjectModelWorkbookPartManager();

        public override string ContentType
        {
            get
            {
                return "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml";
            }
        }
    }
}
