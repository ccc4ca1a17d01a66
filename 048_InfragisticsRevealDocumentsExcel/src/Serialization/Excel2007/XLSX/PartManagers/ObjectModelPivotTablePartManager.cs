using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Class ObjectModelPivotTablePartManager.
    /// Implements the <see cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.PivotTablePartManager" />
    /// </summary>
    /// <seealso cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.PivotTablePartManager" />
    internal sealed class ObjectModelPivotTablePartManager : PivotTablePartManager
    {
        /// <summary>
        /// The instance of <see cref="ObjectModelPivotTablePartManager"/>.
        /// </summary>
        public static readonly ObjectModelPivotTablePartManager Instance = new ObjectModelPivotTablePartManager();

        /// <summary>
        /// Initializes a new instance of the <see cref="ObjectModelPivotTablePartManager"/> class from being created.
        /// </summary>
        private ObjectModelPivotTablePartManager()
        {
        }

        /// <summary>
        /// Gets the <see cref="ObjectModelExcelDocumentManager"/> of the document being saved/loaded.
        /// </summary>
        /// <value>The document manager.</value>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        /// <summary>
        /// Gets the unknown element action, which indicates how to handle an unknown element encountered outside of a known element type.
        /// </summary>
        /// <param name="strictElementName">Name of the element in strict conformance syntax.</param>
        /// <returns>The unknown element action.</returns>
        /// <remarks> All pivot tables are currently unknown elements, as we don't support them yet.
        /// Thus given 1.5 trunk is due to hit beta in a short period, we should use this work around and have all unknowns
        /// be copied wholesale (which can then be overritten.</remarks>
        public override UnknownElementAction GetUnknownElementAction(string strictElementName)
        {
            return UnknownElementAction.CopyAndContinue;
        }

        /// <summary>
        /// Provides the manager a chance to completely load unknown structures encountered while reading a document.
        /// Note: the remaining child nodes (beyond the root node) may not all be loaded, depending on how many elements
        /// had to individually scanned.
        /// </summary>
        /// <param name="unknownStructure">The unknown structure.</param>
        /// <remarks> All pivot tables are currently unknown elements, as we don't support them yet.
        /// Thus given 1.5 trunk is due to hit beta in a short period, we should use this work around and simply
        /// keep loading the unkown structures when they are encountered.
        /// As typical, this code will have to be upgraded when we do support them.</remarks>
        public override void OnUnknownStructureLoaded( UnknownStructure unknownStructure )
        {
            // The loaded structure is kept on the manager before any of the checks below, so it is
            // still recorded even when no owning worksheet is found and the pivot table is never
            // added to a sheet.
            this.LoadedData = unknownStructure;

            // Format data has to be attached to the format elements now, while this document's
            // load manager can still resolve them. The save pass reads it back from RoundTripTag
            // to assign new ids.
            GatherDxfs( unknownStructure );

            // The owning sheet is found from the parent part on the stack, so this only works
            // while the worksheet part that referenced this pivot table is still being loaded.
            var sheet = this.GetOwningWorksheet();

            // If something went wrong abort. We must have a sheet to attach the PivotTable to.
            if ( sheet == null )
                return;
            
            // Save all pivot tables and their associated pivot caches on the worksheet, as we need to re-serialize
            // both to make sure they round-trip together properly.
            sheet.AddPivotTable( new PivotTableInfo( unknownStructure, this.GetAssociatedPivotCacheDefinition() ) );
        }

        /// <summary>
        /// Saves the core content of the XML part, although the base class handles element pushing/popping.
        /// </summary>
        /// <remarks> All pivot tables are currently unknown elements, as we don't support them yet.
        /// Thus given 1.5 trunk is due to hit beta in a short period, we should use this work around and simply
        /// keep saving the unkown structures when they are encountered.</remarks>
        protected override Core.WorkItem SaveCore( object context )
        {
            // The context has to be the PivotTableInfo recorded at load time. Any other object, or
            // null, writes nothing.
            var info = context as PivotTableInfo;

            if ( info == null )
                return null;

            // Write the pivot table part.
            this.XmlWriteManager.WriteUnknownStructure( info.PivotTableData );

            // Write the associated pivot cache definition, and create a relationship to it under the pivot table.
            if ( info.PivotCacheDefinitionData != null )
            {
                // The relationship is only created when the cache definition data has a part URI
                // in this save. Without a URI the pivot table part is written with no cache link.
                System.Uri pivotCacheDefinitionPartUri = this.ExcelDocumentManager.GetPartUri( info.PivotCacheDefinitionData );
                if ( pivotCacheDefinitionPartUri != null )
                    this.ExcelDocumentManager.CreateInternalRelationship( pivotCacheDefinitionPartUri, ObjectModelPivotCacheDefinitionPartManager.Instance );
            }

            return null;
        }

        #region TryOverwriteRoundTripData

        public override OverwriteRoundTripDataResult TryOverwriteRoundTripData( UnknownElementCache elementData, Stack<UnknownElementCache> ancestorStack )
        {
            QualifiedNameInfo qualifiedNameInfo = elementData.ElementName;
            string strictElementName = qualifiedNameInfo.GetStrictQualifiedName( this.ExcelDocumentManager );

            // Only format elements are rewritten. Every other element is copied exactly as it was
            // loaded.
            switch ( strictElementName )
            {
                case "http://purl.oclc.org/ooxml/spreadsheetml/main/format":
                    {
                        WorksheetCellFormatData dxf = elementData.RoundTripTag as WorksheetCellFormatData;
                        if ( dxf != null )
                        {
                            // Ids from the loaded file may not match the save's format list, so
                            // the format is registered again and its new id replaces the old one.
                            // For example, a format loaded with dxfId="3" might be written as
                            // dxfId="0" if it is the first one registered in this save.
                            uint dxfId = this.ExcelDocumentManager.SaveManager.AddDxf( dxf );

                            for ( int i = 0; i < elementData.Attributes.Count; i++ )
                            {
                                AttributeValue attribute = elementData.Attributes[i];
                                // Only the first dxfId attribute is replaced. An element that has
                                // format data but no dxfId attribute still registers its format
                                // and keeps its attributes unchanged.
                                if ( attribute.AttributeName.LocalName == "dxfId" )
                                {
                                    elementData.Attributes[i] = new AttributeValue( attribute.AttributeName, dxfId.ToString() );
                                    break;
                                }
                            }
                        }
                    }
                    break;
            }

            // We need to check all registered children, so don't early out unless the root element.
            return OverwriteRoundTripDataResult.NotOverwrittenAndContinue;
        }

        #endregion //TryOverwriteRoundTripData

        #region Private Methods

        /// <summary>
        /// Gets the excel document manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.ObjectModelExcelDocumentManager.</returns>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager( PartManagerBase partManager )
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        private Core.RoundTripControlData GetAssociatedPivotCacheDefinition()
        {
            var documentManager = this.DocumentManager;
            var pivotCacheDefinitionRelationshipType = ObjectModelPivotCacheDefinitionPartManager.Instance.GetRelationshipType( documentManager.Conformance );

            // Only the first internal relationship of the cache definition type is used. Any later
            // ones of that type are ignored.
            Core.Packaging.IPackageRelationship pivotCacheDefinitionRelationship = documentManager.ActivePart.GetRelationships()
                .Where( r => r.TargetMode == Core.Packaging.RelationshipTargetMode.Internal && r.RelationshipType == pivotCacheDefinitionRelationshipType )
                .FirstOrDefault();

            // There wasn't a relationship so this Pivot Table is not associated with a PCD.  Early Out.
            if ( pivotCacheDefinitionRelationship == null )
                return null;

            // A null result comes back when the related part's data is not round-trip control
            // data.
            return documentManager.GetPartData( pivotCacheDefinitionRelationship ) as Core.RoundTripControlData;
        }

        private Worksheet GetOwningWorksheet()
        {
            var documentManager = this.ExcelDocumentManager;
            var loadManager = documentManager.LoadManager;

            // An empty parent stack means this part was not reached through a worksheet, and
            // callers treat null as "no owning sheet".
            if ( documentManager.ParentPartStack.Count == 0 )
                return null;

            string sheetUri = documentManager.ParentPartStack.Peek().Uri.ToString();
            // The cast assumes the parent part URI identifies a worksheet. A sheet of any other
            // type would cause an invalid cast here.
            return ( Worksheet )loadManager.GetSheet( sheetUri );
        }

        #region FormatsContainerElement

        #region Dxfs Loading

        /// <summary>
        /// Collects any 'dxf' formats in the pivot table definition's formats element and attaches them to their elements as round-trip data.
        /// </summary>
        /// <param name="unknownStructure">The loaded pivot table structure.</param>
        private void GatherDxfs( UnknownStructure unknownStructure )
        {
            var excelDocumentManager = this.ExcelDocumentManager;
            var loadManager = excelDocumentManager.LoadManager;

            // Only a pivotTableDefinition root carries formats. Any other root is left without
            // tags.
            if ( unknownStructure.RootElement.ElementName.GetStrictQualifiedName( excelDocumentManager ) != "http://purl.oclc.org/ooxml/spreadsheetml/main/pivotTableDefinition" )
                return;

            var formatsContainerElement = unknownStructure.RootElement.GetChild( "http://purl.oclc.org/ooxml/spreadsheetml/main/formats", excelDocumentManager );
            if ( formatsContainerElement == null )
                return;

            foreach ( var formatElement in formatsContainerElement.GetChildren( "http://purl.oclc.org/ooxml/spreadsheetml/main/format", excelDocumentManager ) )
            {
                WorksheetCellFormatData cellFormat;
                // Formats that TryGetDxf cannot read keep no tag, so on save their dxfId is
                // written back unchanged.
                if ( WorkbookLoadManagerExcel2007.TryGetDxf( formatElement, excelDocumentManager, out cellFormat ) )
                {
                    formatElement.RoundTripTag = cellFormat;
                }
            }

        }

        #endregion //Dxfs Loading

        #endregion //FormatsContainerElement

        #endregion //Private Methods
    }
}
