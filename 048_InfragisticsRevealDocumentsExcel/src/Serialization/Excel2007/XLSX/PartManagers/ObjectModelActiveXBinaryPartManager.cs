/*
 * Carries an ActiveX binary part through load and save as raw bytes: Load captures the whole part
 * stream in a BinaryData, and Save writes that same buffer back unchanged.
 */
using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelActiveXBinaryPartManager : ActiveXBinaryPartManager
    {
        public static readonly ObjectModelActiveXBinaryPartManager Instance = new ObjectModelActiveXBinaryPartManager();

        private ObjectModelActiveXBinaryPartManager()
        {
        }

        public override WorkItem<object> Load()
        {
            return WorkItem.FromResult((object) new BinaryData(this.PartStream.StreamToArray()));
        }

        public override WorkItem Save(object context)
        {
            // Any context other than BinaryData, including null, writes nothing and leaves the
            // part empty.
            BinaryData binaryData = context as BinaryData;
            if (binaryData == null)
                return null;
            this.PartStream.Write(binaryData.Buffer, 0, binaryData.Buffer.Length);
            return null;
        }

        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
        {
            // A direct cast, so an owning document manager of any other type throws
            // InvalidCastException instead of returning null.
            return (ObjectModelExcelDocumentManager) partManager.DocumentManager;
        }
    }
}
