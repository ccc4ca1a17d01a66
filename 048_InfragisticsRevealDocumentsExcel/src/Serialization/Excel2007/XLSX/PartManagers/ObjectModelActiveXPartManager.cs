/*
 * Loads and saves an ActiveX control part by handing the part stream to RoundTripDataPartManager.
 * On load, RoundTripDataPartManager turns the stream and content type into round-trip control
 * data. On save, it writes a RoundTripControlData back through the same helper.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelActiveXPartManager : ActiveXPartManager
    {
        public static readonly ObjectModelActiveXPartManager Instance = new ObjectModelActiveXPartManager();

        private ObjectModelActiveXPartManager()
        {
        }

        public override WorkItem<object> Load()
        {
            return WorkItem.FromResult((object) RoundTripDataPartManager.Load(ExcelDocumentManager, this.PartStream, this.ContentType));
        }

        public override WorkItem Save(object context)
        {
            // Contexts that are not RoundTripControlData, including null, write nothing and return
            // a null work item.
            RoundTripControlData data = context as RoundTripControlData;
            if (data == null)
                return null;
            return RoundTripDataPartManager.Save(data, ExcelDocumentManager, this.PartStream, false);
        }

        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
        {
            // A direct cast; a document manager that is not the object-model type throws
            // InvalidCastException.
            return (ObjectModelExcelDocumentManager) partManager.DocumentManager;
        }
    }
}
