/*
 * Copies a custom XML item part into the workbook as raw bytes on load, and on save writes the
 * item together with its properties part. Save expects a pair whose Item1 holds the item's bytes
 * and Item2 the properties bytes. It first creates the properties part through
 * ObjectModelCustomXmlItemPropsPartManager with Item2 as context, and only when that work item
 * continues does it write Item1 into this part's stream.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelCustomXmlItemPartManager : CustomXmlItemPartManager
	{
		#region Singleton

		private ObjectModelCustomXmlItemPartManager()
		{
		}

		public static readonly ObjectModelCustomXmlItemPartManager Instance = new ObjectModelCustomXmlItemPartManager();

		#endregion // Singleton

		#region Base Member Overrides

		public override Infragistics.Reveal.Documents.Core.WorkItem<object> Load()
		{
			// The whole stream is read into an array, so the item is kept byte for byte without
			// XML parsing.
			var rtData = new BinaryData(Infragistics.Reveal.Documents.Core.Utilities.StreamToArray(this.PartStream));

			this.ExcelDocumentManager.Workbook.AddCustomXmlPart(rtData);
			return Infragistics.Reveal.Documents.Core.WorkItem.FromResult((object)rtData);
		}

		public override Infragistics.Reveal.Documents.Core.WorkItem Save(object context)
		{
			// Any other context type, including null, returns null and writes nothing.
			var customData = context as System.Tuple<BinaryData, BinaryData>;

			if (customData == null)
				return null;

			return this.DocumentManager.CreatePart(ObjectModelCustomXmlItemPropsPartManager.Instance, customData.Item2, null).Then(() =>
			{
				var partData = customData.Item1;
				this.PartStream.Write(partData.Buffer, 0, partData.Buffer.Length);
			});
		}

		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion Base Member Overrides
	}
}
