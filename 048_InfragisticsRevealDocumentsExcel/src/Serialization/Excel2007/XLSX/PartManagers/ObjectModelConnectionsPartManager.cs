/*
 * Loads the connections part as opaque round-trip data, keeps it in the workbook's
 * ExternalConnectionsCache, and on save writes that cached data back through
 * RoundTripDataPartManager. Load and Save share only that workbook property, so a workbook whose
 * cache is null gets nothing written by Save.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelConnectionsPartManager : ConnectionsPartManager
	{
		#region Singleton

		private ObjectModelConnectionsPartManager()
		{
		}

		/// <summary>
		/// The single shared instance; the private constructor keeps other code from creating more.
		/// </summary>
		public static readonly ObjectModelConnectionsPartManager Instance = new ObjectModelConnectionsPartManager();

		#endregion // Singleton

		#region Base Member Overrides

		public override WorkItem<object> Load()
		{
			var rtData = RoundTripDataPartManager.Load(this.ExcelDocumentManager, this.PartStream, this.ContentType);
			// Storing the loaded data on the workbook is what lets Save reproduce the part later.
			this.ExcelDocumentManager.Workbook.ExternalConnectionsCache = rtData;

			return WorkItem.FromResult((object)rtData);
		}

		public override WorkItem Save(object context)
		{
			var workbook = this.ExcelDocumentManager.Workbook;
			var externalConnectionsCache = workbook.ExternalConnectionsCache;

			// With no cached connections there is nothing to write, and null is returned instead
			// of a work item.
			if (externalConnectionsCache == null)
				return null;

			return RoundTripDataPartManager.Save(externalConnectionsCache, this.ExcelDocumentManager, this.PartStream, false);
		}

		/// <summary>
		/// Casts the base DocumentManager, so an InvalidCastException is thrown if the manager is
		/// of any other type.
		/// </summary>
		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion Base Member Overrides
	}
}
