using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Class ObjectModelSlicerCachePartManager.
    /// Implements the <see cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.SlicerCachePartManager" />
    /// </summary>
    /// <seealso cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.SlicerCachePartManager" />
    internal sealed class ObjectModelSlicerCachePartManager : SlicerCachePartManager
    {
        /// <summary>
        /// The instance of <see cref="ObjectModelSlicerCachePartManager"/>.
        /// </summary>
        public static readonly ObjectModelSlicerCachePartManager Instance = new ObjectModelSlicerCachePartManager();

        /// <summary>
        /// Initializes a new instance of the <see cref="ObjectModelSlicerCachePartManager"/> class from being created.
        /// </summary>
        private ObjectModelSlicerCachePartManager()
        {
        }

        /// <summary>
        /// Gets the <see cref="ObjectModelExcelDocumentManager"/> of the document being saved/loaded.
        /// </summary>
        /// <value>The document manager.</value>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager( this ); }
        }

        /// <summary>
        /// Loads the part and returns the object data associated with the part. Returning an exception indicates the part could not be loaded and causes the attempt to cease.
        /// </summary>
        /// <returns>A <see cref="WorkItem{T}"/> representing the async operation. On completion this contains the content of the part.</returns>
        public override WorkItem<object> Load()
        {
            // The whole part is read into memory as bytes and never parsed, so the same bytes can
            // be written out again unchanged.
            return WorkItem.FromResult<object>( new BinaryData( Utilities.StreamToArray( this.PartStream ) ) );
        }

        /// <summary>
        /// Saves the supplied data.
        /// </summary>
        /// <param name="context">The data to be serialized.</param>
        /// <returns>WorkItem.</returns>
        public override WorkItem Save( object context )
        {
            // Null callers to request part deletion.
            BinaryData binaryData = context as BinaryData;
            // Anything other than BinaryData, including null, writes nothing to the part.
            if ( binaryData == null )
                return null;

            // Save the binary stream.
            this.PartStream.Write( binaryData.Buffer, 0, binaryData.Buffer.Length );
            return null;
        }

        #region Private Methods

        /// <summary>
        /// Gets the excel document manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.ObjectModelExcelDocumentManager.</returns>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager( PartManagerBase partManager )
        {
            return ( ObjectModelExcelDocumentManager )partManager.DocumentManager;
        }

        #endregion //Private Methods
    }
}
