using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Security;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed partial class ObjectModelWorksheetPartManager : WorksheetPartManager
    {
        #region Private Vars 

        /// <summary>
        /// Escaped form of a line feed as written in Office Open XML text, used where a description
        /// holds a newline.
        /// </summary>
        private const string DescriptionNewline = "_x000a_";
        // Prefix used before the numeric id of comment shapes
        public const string CommentShapeIdPrefix = "_x0000_s";

        /// <summary>
        /// Control shapes found in the current worksheet, kept apart from the legacy shapes.
        /// </summary>
        private List<UnknownShape> _controlShapesInCurrentWorksheet;
        private short _currentColumnIndex;
        /// <summary>
        /// Workbook format chosen for the save in progress; it is only meaningful while saving.
        /// </summary>
        private WorkbookFormat _currentFormatDuringSave;

        // Legacy shapes (including legacy comments) of the current worksheet,
        // tracked so their ids and numbering can be preserved.
        private List<WorksheetShape> _legacyShapesInCurrentWorksheet;

        // track shared formulas so as we process cells in a worksheet, we can instantiate the
        // formula object
        private Dictionary<int, Formula> _sharedFormulas;

        /// <summary>
        /// Normal formulas already parsed, keyed by their formula text, so identical formulas in
        /// one worksheet are parsed once.
        /// </summary>
        private Dictionary<string, Formula> _parsedNormalFormulas;

        private Worksheet _worksheet;

        /// <summary>
        /// Index of the first row given a custom height in the current worksheet.
        /// </summary>
        private int _firstCustomHeightRowIndex;

        // Indicates that the worksheet needs a full recalculation.
        private bool _needsFullRecalc;

        // Indicates that a filter is loading and we should be more tolerant of errors
        private bool _loadingAutoFilter;

        internal ConditionalFormatInfo _conditionalFormatInfo;

        #endregion // Private Vars        
    } // end class ObjectModelWorksheetPartManager
} // namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
