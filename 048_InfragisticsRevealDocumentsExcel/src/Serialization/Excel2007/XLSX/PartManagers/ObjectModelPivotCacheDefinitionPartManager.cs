/*
 * Handles the pivot cache definition part without interpreting its content. Load passes the
 * document manager, part stream and content type to RoundTripDataPartManager and returns whatever
 * that produces as the loaded object. Save accepts only a RoundTripControlData context and hands
 * it back to the same helper to write to the part stream, so the part is carried from load to
 * save.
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
	internal sealed class ObjectModelPivotCacheDefinitionPartManager : PivotCacheDefinitionPartManager
	{
		#region ObjectModelPivotCacheDefinitionPartManager
		/// <summary>
		/// Initializes a new instance of the <see cref="ObjectModelPivotCacheDefinitionPartManager"/> class.
		/// </summary>
		private ObjectModelPivotCacheDefinitionPartManager()
		{
		}
		#endregion //ObjectModelPivotCacheDefinitionPartManager

		#region Base Class Overrides

		#region Load
		public override WorkItem<Object> Load()
		{
			// The loaded object is wrapped in an already-completed work item, so no work is left
			// pending after this call.
			return WorkItem.FromResult<Object>((Object)RoundTripDataPartManager.Load(this.ExcelDocumentManager, this.PartStream, this.ContentType));
		}
		
		#endregion // Load

		#region Save
		public override WorkItem Save(Object context)
		{
			RoundTripControlData roundTripData = context as RoundTripControlData;
			// Any other context, including null, writes nothing to the stream, and the method
			// returns null.
			if (roundTripData == null)
				return null;

			// The helper's work item is returned as is, so callers wait on whatever the helper has
			// left pending.
			return RoundTripDataPartManager.Save(roundTripData, this.ExcelDocumentManager, this.PartStream, false);
		}
		#endregion // Save

		#endregion // Base Class Overrides

		#region Properties

		#region ExcelDocumentManager
		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return ObjectModelPivotCacheDefinitionPartManager.GetExcelDocumentManager(this); }
		}
		#endregion // ExcelDocumentManager

		#endregion // Properties

		#region Methods

		#region Static Methods

		#region GetExcelDocumentManager
		/// <summary>
		/// Assumes the part's document manager is the object model manager, because the cast throws
		/// for any other type.
		/// </summary>
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}
		#endregion // GetExcelDocumentManager

		#endregion // Static Methods

		#endregion // Methods

		#region Data

		/// <summary>
		/// The constructor is private, so this single shared instance serves every pivot cache
		/// definition part.
		/// </summary>
		public static readonly ObjectModelPivotCacheDefinitionPartManager Instance = new ObjectModelPivotCacheDefinitionPartManager();

		#endregion // Data
	}
}
