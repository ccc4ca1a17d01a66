/*
 * Carries the pivot cache records part as raw bytes without parsing it. Load copies the whole part
 * stream into a BinaryData object, and Save writes that object's buffer back to the part stream,
 * so the content saved is the bytes that were loaded.
 */
using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// The XML pivot cache part manager class.
	/// </summary>
	internal sealed class ObjectModelPivotCacheRecordsPartManager : PivotCacheRecordsPartManager
	{
		#region ObjectModelPivotCacheRecordsPartManager
		/// <summary>
		/// Initializes a new instance of the <see cref="ObjectModelPivotCacheRecordsPartManager"/> class.
		/// </summary>
		private ObjectModelPivotCacheRecordsPartManager()
		{
		}
		#endregion //ObjectModelPivotCacheRecordsPartManager

		#region Base Class Overrides

		public override WorkItem<Object> Load()
		{
			// The entire stream is read into memory in one array, so the memory used grows with
			// the size of the part.
			return WorkItem.FromResult<Object>((Object)new BinaryData(Infragistics.Reveal.Documents.Core.Utilities.StreamToArray(this.PartStream)));
		}

		public override WorkItem Save(Object context)
		{
			BinaryData binaryData = context as BinaryData;
			// A context of any other type, or null, leaves the part stream empty.
			if (binaryData == null)
				return null;

			// Writes the full buffer from offset 0, and the method returns null because the write
			// finishes before it returns.
			this.PartStream.Write(binaryData.Buffer, 0, binaryData.Buffer.Length);

			return null;
		}

		#endregion // Base Class Overrides

		#region Properties

		#region ExcelDocumentManager
		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return ObjectModelPivotCacheRecordsPartManager.GetExcelDocumentManager(this); }
		}
		#endregion // ExcelDocumentManager

		#endregion // Properties

		#region Methods

		#region Static Methods

		#region GetExcelDocumentManager
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
		{
			// The cast throws if the part's document manager is not the object model manager.
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}
		#endregion // GetExcelDocumentManager

		#endregion // Static Methods

		#endregion // Methods

		#region Data

		/// <summary>
		/// The constructor is private, so this single shared instance serves every pivot cache
		/// records part.
		/// </summary>
		public static readonly ObjectModelPivotCacheRecordsPartManager Instance = new ObjectModelPivotCacheRecordsPartManager();

		#endregion // Data
	}
}
