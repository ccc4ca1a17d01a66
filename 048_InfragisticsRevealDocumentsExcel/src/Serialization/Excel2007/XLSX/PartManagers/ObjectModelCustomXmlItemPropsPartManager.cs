/*
 * Handles the properties part of a custom XML item as raw bytes: Load reads the whole stream into
 * BinaryData and adds it to the workbook, and Save writes the BinaryData context straight into the
 * part stream. Save is reached from ObjectModelCustomXmlItemPartManager.Save, which hands Item2 of
 * its pair to CreatePart together with this manager.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelCustomXmlItemPropsPartManager : CustomXmlItemPropsPartManager
	{
		#region Singleton

		private ObjectModelCustomXmlItemPropsPartManager()
		{
		}

		public static readonly ObjectModelCustomXmlItemPropsPartManager Instance = new ObjectModelCustomXmlItemPropsPartManager();

		#endregion // Singleton

		#region Base Member Overrides

		public override Infragistics.Reveal.Documents.Core.WorkItem<object> Load()
		{
			var rtData = new BinaryData(Infragistics.Reveal.Documents.Core.Utilities.StreamToArray(this.PartStream));

			this.ExcelDocumentManager.Workbook.AddCustomXmlPropertiesPart(rtData);
			return Infragistics.Reveal.Documents.Core.WorkItem.FromResult((object)rtData);
		}

		public override Infragistics.Reveal.Documents.Core.WorkItem Save(object context)
		{
			// A non-BinaryData context, including null, writes nothing.
			var rtData = context as BinaryData;

			if (rtData == null)
				return null;

			// The whole buffer is written from offset 0, so a zero-length buffer leaves the part
			// empty.
			this.PartStream.Write(rtData.Buffer, 0, rtData.Buffer.Length);
			return null;
		}

		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion Base Member Overrides
	}
}
