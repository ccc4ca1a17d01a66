/*
 * Reads a control-properties part into round-trip data and returns it as the load result, and on
 * save writes such data back when the caller passes it in as the context. Load stores nothing on
 * the workbook, so the returned object is the only handle on the data.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelCtrlPropPartManager : CtrlPropPartManager
	{
		#region Singleton

		private ObjectModelCtrlPropPartManager()
		{
		}

		public static readonly ObjectModelCtrlPropPartManager Instance = new ObjectModelCtrlPropPartManager();

		#endregion // Singleton

		#region Base Member Overrides

		public override Infragistics.Reveal.Documents.Core.WorkItem<object> Load()
		{
			// The data is only returned, not stored, so it must be kept from the returned work
			// item to be saved again.
			var rtData = RoundTripDataPartManager.Load(this.ExcelDocumentManager, this.PartStream, this.ContentType);
			return Infragistics.Reveal.Documents.Core.WorkItem.FromResult((object)rtData);
		}

		public override Infragistics.Reveal.Documents.Core.WorkItem Save(object context)
		{
			// Any context that is not RoundTripControlData, including null, makes Save return null
			// without writing anything.
			var roundTripControlData = context as Infragistics.Reveal.Documents.Core.RoundTripControlData;
			
			if (roundTripControlData == null)
				return null;

			return RoundTripDataPartManager.Save(
				roundTripControlData,
				this.ExcelDocumentManager,
				this.PartStream,
				false);
		}

		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }
		/// <summary>
		/// Throws InvalidCastException for any other document manager type.
		/// </summary>
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion Base Member Overrides
	}
}
