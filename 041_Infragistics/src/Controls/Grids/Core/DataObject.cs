using Infragistics.Documents.Excel;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Forms;
namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Per-copy state shared by all providers: the sheets to write, the selection map, and cached
    /// format decisions.
    /// </summary>
    internal class WorkbookDataObjectSaveContext
    {
        #region Member Variables
        private IDataObject _dataObject;

        private Dictionary<string, bool> _formatResults;

        // We need a list of the sheets that we need to include for references 
        private Dictionary<string, Sheet> _referenceOnlySheets;

        private readonly Func<string, bool> _shouldAddFormatCallback;
        private readonly Func<bool> _shouldProcessLargeCellCount;
        private readonly IList<Worksheet> _worksheetsToSave;
        private readonly IList<Sheet> _sheetsToSave;
        private readonly bool _hasColumnSelection;
        private readonly bool _hasRowSelection;

        internal readonly CellRegionMapBase CellRegionMap;

        #endregion //Member Variables

        #region Constructor
        internal WorkbookDataObjectSaveContext(Workbook workbook, IDataObject dataObject, Func<string, bool> shouldAddFormatCallback, Func<bool> shouldProcessLargeCellCount)
        {
            CoreUtilities.ValidateNotNull(workbook, "workbook");

            this.Workbook = workbook;
            this._shouldAddFormatCallback = shouldAddFormatCallback;
            this._shouldProcessLargeCellCount = shouldProcessLargeCellCount;

            this.DataObject = dataObject;

            // We need to only write out the selected worksheets - but also all the data that might be referenced from the selected worksheets 
            Dictionary<string, Sheet> sheetsWithData = new Dictionary<string, Sheet>();
            // Sheet lookups throughout go by name, so a second sheet with the same name is treated
            // as the first.
            Dictionary<string, Sheet> sheetsToSaveTable = new Dictionary<string, Sheet>();

            List<Sheet> sheets = new List<Sheet>();
            List<Worksheet> selectedWorksheets = new List<Worksheet>();
            foreach (var worksheet in workbook.Worksheets)
            {
                if (worksheet.IsTabSelected)
                {
                    selectedWorksheets.Add(worksheet);
                    sheets.Add(worksheet);
                    sheetsWithData[worksheet.Name] = worksheet;
                    sheetsToSaveTable[worksheet.Name] = worksheet;
                }
            }

            // We add to this because we have to make sure that all the worksheets are added
            // to the sheets list so that they are serialized out.
            workbook.IterateFormulas(delegate(Sheet s, Formula f)
            {
                if (s != null && sheetsWithData.ContainsKey(s.Name))
                {
                    f.VisitWorksheetReferences(delegate(Worksheet w)
                    {
                        if (!sheetsToSaveTable.ContainsKey(w.Name))
                        {
                            sheets.Add(w);
                            sheetsToSaveTable[w.Name] = w;
                        }
                    });
                }
            }, true);

            // clear this out
            foreach (string sheetWithDataKey in sheetsWithData.Keys)
                sheetsToSaveTable.Remove(sheetWithDataKey);

            // keep track of worksheets that are only there to provide data by reference
            this._referenceOnlySheets = sheetsToSaveTable;

            // Wrapping these prevents the infrastructure from
            // continually recreating from the Worksheets collection.
            this._worksheetsToSave = new ReadOnlyCollection<Worksheet>(selectedWorksheets);
            // Selected sheets come first in workbook order, followed by referenced sheets in the
            // order they were found.
            this._sheetsToSave = new ReadOnlyCollection<Sheet>(sheets);
            

            // Initialize the CellRegionMap.
            var activeWorksheet = workbook.WindowOptions.SelectedWorksheet;
            // Use the first selected sheet instead
            if (activeWorksheet == null || activeWorksheet.Type == SheetType.Chartsheet)
            {
                activeWorksheet = selectedWorksheets.FirstOrDefault();
            }

            if (activeWorksheet != null)
            {
                activeWorksheet.DisplayOptions.VerifySelectionInfo();
                var selection = activeWorksheet.DisplayOptions.Selection;
                var selectionPane = selection.GetSelection(activeWorksheet.DisplayOptions.ActivePane);
                if (selectionPane != null)
                {
                    if (selectionPane.Ranges.Count == 1)
                    {
                        this.CellRegionMap = new CellRegionMapSingle(selectionPane.Ranges[0]);
                    }
                    else
                    {
                        this.CellRegionMap = new CellRegionMapMany(selectionPane.Ranges.ToArray());
                    }
                    // True when the selection is a single row span covering every row, meaning
                    // whole columns were selected. For example, rows 0 through MaxCount-1.
                    this._hasColumnSelection = this.CellRegionMap.SourceRows.Length == 1 && this.CellRegionMap.SourceRows[0].Start == 0 && this.CellRegionMap.SourceRows[0].End >= activeWorksheet.Rows.MaxCount - 1;
                    // In the same way, a single column span covering every column means whole rows
                    // were selected.
                    this._hasRowSelection = this.CellRegionMap.SourceColumns.Length == 1 && this.CellRegionMap.SourceColumns[0].Start == 0 && this.CellRegionMap.SourceColumns[0].End >= activeWorksheet.Columns.MaxCount - 1;
                }
            }


        }

        #endregion // Constructor

        #region Public Members


        internal IDataObject DataObject
        {
            get
            {
                return this._dataObject;
            }

            private set
            {
                // Just using a setter for this value, in order to do the null check.
                if (this._dataObject != value)
                {
                    if (null == value)
                        throw new ArgumentNullException();

                    this._dataObject = value;
                }
            }
        }
        // Allows us to see if the user is only copying Columns or Rows.
        public bool HasSelectedColumns
        {
            get { return _hasColumnSelection; }
        }

        public bool HasSelectedRows
        {
            get { return _hasRowSelection; }
        }

        public IList<Sheet> Sheets
        {
            get { return _sheetsToSave; }
        }

        public Workbook Workbook { get; private set; }

        public IList<Worksheet> Worksheets
        {
            get { return _worksheetsToSave; }
        }

        // Adds data in the specified format to the IDataObject.
        public void AddData(string format, object data)
        {
            _dataObject.SetData(format, data);
        }

        /// <summary>
        /// Matches by name only. Throws when w is null.
        /// </summary>
        public bool IsReferenceOnlyWorksheet(Worksheet w)
        {
            if (_referenceOnlySheets.ContainsKey(w.Name))
            {
                return true;
            }

            return false;
        }


        // Optimization so we ask this before we do the work necessary for each format.
        public bool ShouldAddFormat(string format)
        {
            if (_shouldAddFormatCallback == null)
            {
                return true;
            }

            // We could ask multiple times for things like Text/StringFormat... so just use 
            // a dictionary to track the results here
            if (_formatResults == null)
                _formatResults = new Dictionary<string, bool>();

            bool shouldAddFormat;
            if (!_formatResults.TryGetValue(format, out shouldAddFormat))
            {
                shouldAddFormat = _formatResults[format] = _shouldAddFormatCallback(format);
            }

            return shouldAddFormat;
        }

        /// <summary>
        /// Returns false when no callback was given, so large copies are refused by default.
        /// </summary>
        public bool ShouldProcessLargeCellCount()
        {
            return _shouldProcessLargeCellCount != null && _shouldProcessLargeCellCount();
        }

        #endregion // Public Members
    }

    // Options to use when loading. The defaults are:
    // - CategoriesToLoad = WorkbookSerializationLoadCategories.AllGroup
    // - FixedDecimalPlaceCount = 2
    internal class WorkbookSerializationLoadOptions
    {
        /// <summary>
        /// FixedDecimalPlaceCount is used only when IsFixedDecimalEnabled is true, which defaults
        /// to false.
        /// </summary>
        internal WorkbookSerializationLoadOptions()
        {
            this.CategoriesToLoad = WorkbookSerializationLoadCategories.AllGroup;
            this.FixedDecimalPlaceCount = 2;
        }

        public WorkbookSerializationLoadCategories CategoriesToLoad { get; set; }

        public int FixedDecimalPlaceCount { get; set; }

        public bool IsFixedDecimalEnabled { get; set; }

        public LoadMathOperation MathOperation { get; set; }

        public bool SkipBlanks { get; set; }

        // This callback is used for large files in case we need to load the file a second time and we'd like
        // the user to be able to change their mind.
        // The boolean return value indicates whether the load operation should continue or stop.
        public Func<long, bool> ValidateSourceAction { get; set; }

        public Func<IList<Worksheet>, IList<WorksheetRegionAddress>, bool, bool> ValidateTargetAction { get; set; }
    }
}
