using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Class ObjectModelPrinterSettingsPartManager.
    /// Implements the <see cref="Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PrinterSettingsPartManager" />
    /// </summary>
    /// <seealso cref="Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PrinterSettingsPartManager" />
    internal sealed class ObjectModelPrinterSettingsPartManager : PrinterSettingsPartManager
    {
        /// <summary>
        /// The instance of <see cref="ObjectModelPrinterSettingsPartManager"/>.
        /// </summary>
        public static readonly ObjectModelPrinterSettingsPartManager Instance = new ObjectModelPrinterSettingsPartManager();

        /// <summary>
        /// Initializes a new instance of the <see cref="ObjectModelPrinterSettingsPartManager"/> class from being created.
        /// </summary>
        private ObjectModelPrinterSettingsPartManager()
        {
        }

        /// <summary>
        /// Gets the expected content type of the part.
        /// </summary>
        /// <value>The content type.</value>
        public override string ContentType
        {
            // This content type marks the part as printer settings. The part's bytes are handled
            // entirely by the base manager.
            get { return "application/vnd.openxmlformats-officedocument.spreadsheetml.printerSettings"; }
        }
    }
}
