using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Class ObjectModelSharedStringsPartManager.
    /// Implements the <see cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.SharedStringsPartManager" />
    /// </summary>
    /// <seealso cref="Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers.SharedStringsPartManager" />
    internal sealed class ObjectModelSharedStringsPartManager : SharedStringsPartManager
    {
        /// <summary>
        /// The instance of <see cref="ObjectModelSharedStringsPartManager"/>.
        /// </summary>
        public static readonly ObjectModelSharedStringsPartManager Instance = new ObjectModelSharedStringsPartManager();

        /// <summary>
        /// Initializes a new instance of the <see cref="ObjectModelSharedStringsPartManager"/> class from being created.
        /// </summary>
        private ObjectModelSharedStringsPartManager()
        {
            // These callbacks bracket each si element. The start pushes an empty formatted string
            // and the end pops it into the table, so both have to stay registered for the same
            // element name.
            this.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/spreadsheetml/main/si", LoadSiElement, true );
            this.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/spreadsheetml/main/si", LoadSiEndElement, true );
            this.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/spreadsheetml/main/sst", LoadSstElement, true );
            // The formatted-string callbacks fill the element pushed by LoadSiElement, so they
            // must be registered along with the si callbacks.
            ObjectModelCommonPartHelpers.RegisterFormattedStringElementCallbacks( this );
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
        /// Saves the core.
        /// </summary>
        /// <param name="context">The save context.</param>
        /// <returns>WorkItem.</returns>
        protected override WorkItem SaveCore( object context )
        {
            WorkbookSaveManagerExcel2007 saveManager = this.ExcelDocumentManager.SaveManager;

            // The sst start element and its counts are written before any si children. The
            // matching end element is only written after every slice finishes.
            NamespaceDefinitions.SpreadsheetMLMain.WriteSstElement( this, saveManager.TotalStringsUsedInDocument, ( uint )saveManager.TotalSharedStringCount );

            bool removeCarriageReturns = saveManager.Workbook.ShouldRemoveCarriageReturnsOnSave;
            int stringCount = 0;

            return Async.ForEachSlice( saveManager.GetSharedStrings(), ( stringElement ) =>
            {
                this.SaveSiElement( saveManager, stringElement, removeCarriageReturns );

                // After more than 1000 strings, returning false ends the current slice so the save
                // can yield. The counter then restarts, which makes each slice about 1001 strings.
                if ( 1000 < ++stringCount )
                {
                    stringCount = 0;
                    return false;
                }

                return true;
            } ).Then( () =>
            {
                // The sst element is closed only when all strings have been written, because this
                // runs as the continuation of the slices.
                this.XmlWriteManager.WriteEndElement();
            } );
        } // SaveCore

        #region SsLoader

        /// <summary>
        /// Loads the si element.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        private static void LoadSiElement( XmlPartManagerBase partManager )
        {
            // <si> content within a shared string element cannot be determined until after the only child element content has already been read.
            partManager.ContextStack.Push( new FormattedStringElement() );
        } // LoadSiElement

        /// <summary>
        /// Loads the si end element.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        private static void LoadSiEndElement( XmlPartManagerBase partManager )
        {
            // Retrieve the str element from the context stack.
            FormattedStringElement formattedStringElement = partManager.ContextStack.Get<FormattedStringElement>();
            if ( formattedStringElement == null )
                return;

            // Convert to string element if no formatting is present.
            StringElement stringElement = formattedStringElement;
            // Strings without formatting are stored unformatted. This keeps plain strings from
            // carrying run data in the table.
            if ( formattedStringElement.HasFormatting == false )
                stringElement = stringElement.CloneAsUnformatted();

            // Add the string to the table.
            var documentManager = GetExcelDocumentManager( partManager );
            // Strings are added in document order, so the table index of each string matches its
            // si position, and cells refer to strings by that index.
            documentManager.LoadManager.SharedStringTable.Add( stringElement );
        } // LoadSiEndElement

        /// <summary>
        /// Loads the sst element.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        private static void LoadSstElement( XmlPartManagerBase partManager )
        {
            uint? totalUsed, totalSharedStrings;
            // The total counts are read from the sst element but then dropped. The table is filled
            // only from the si elements.
            NamespaceDefinitions.SpreadsheetMLMain.ReadSstElement( partManager, out totalUsed, out totalSharedStrings );
        } // LoadSstElement

        #endregion //SsLoader

        #region SsSaver

        /// <summary>
        /// Saves the si element for the specified string element.
        /// </summary>
        /// <param name="element">The element.</param>
        /// <param name="saveManager">The save manager.</param>
        /// <param name="removeCarriageReturns">Whether carriage returns are removed from the string before it is saved.</param>
        private void SaveSiElement( WorkbookSaveManagerExcel2007 saveManager, StringElement element, bool removeCarriageReturns )
        {
            // Before saving shared strings, remove carriage returns (0x0D) if necessary.
            if ( removeCarriageReturns )
                element = element.RemoveCarriageReturns( saveManager.Workbook );

            ObjectModelCommonPartHelpers.SaveFormattedStringElement( this, saveManager, element, NamespaceDefinitions.SpreadsheetMLMain.WriteSiElement );
        } // SaveSiElement

        #endregion //SsSaver

        #region Private Methods

        /// <summary>
        /// Gets the excel document manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.ObjectModelExcelDocumentManager.</returns>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager( XmlPartManagerBase partManager )
        {
            return ( ObjectModelExcelDocumentManager )partManager.DocumentManager;
        }

        #endregion //Private Methods
    }
}
