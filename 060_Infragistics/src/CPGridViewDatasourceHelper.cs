/*
 * Turns a flat list of data objects into the columns, sections and rows that a CPGridView asks
 * for. Assigning a different list to Data calls InvalidateData, which first clears the section
 * state. It then optionally rebuilds Columns from the definition lists, where auto-generation adds
 * the public properties of the first item. Last, it either groups RawData into SectionData by the
 * SectionKey property or copies it into DisplayData. The count, lookup, width, header and cell
 * methods read only those shared collections, so their answers reflect whatever the last
 * invalidation or AddSection built. NormalizePath and DeNormalizePath return paths unchanged here
 * and are applied before data reads and moves.
 */
using System;
using JavaScriptCore;


namespace Infragistics
{
public class CPGridViewDatasourceHelper
{
    /// <summary>
    /// Caller-supplied scrolling column definitions, which ProcessColumns copies into _columns in
    /// order.
    /// </summary>
    private CPList _columnDefinitions;
    private CPList _fixedLeftColumnDefs;
    private CPList _fixedRightColumnDefs;
    /// <summary>
    /// The scrolling columns actually used for cell values, widths and headers. They are rebuilt
    /// from scratch each time columns are invalidated.
    /// </summary>
    private CPList _columns;
    /// <summary>
    /// Created on the first UpdateSectionExpandedState call and keyed by the section key string, so
    /// it holds an expanded flag per key.
    /// </summary>
    protected CPDictionary SectionExpandedLookup;
    protected CPList RawData;
    /// <summary>
    /// Non-null only when RawData has items and no SectionKey is set. In sectioned mode it stays
    /// null and rows are read from SectionData instead.
    /// </summary>
    protected CPList DisplayData;
    /// <summary>
    /// Section keys in display order: first-appearance order from RawData, then sorted unless
    /// SectionSortType is None.
    /// </summary>
    protected CPList SectionKeys;
    protected CPDictionary SectionData;
    public bool AutoGenerateColumns;
    public string SectionKey;
    public CPSectionSortType SectionSortType;
    public CPGridViewRowHeightBlock RowHeightListener;
    public CPGridViewHasRowHeightBlock CanCheckRowHeightBlockListener;
    public CPGridViewRowHeightBlock SectionHeaderHeightListener;
    public CreateCellBlock SectionHeaderCellGenerator;
    public CreateCellBlock SectionFooterCellGenerator;
    private string _contextId;
    private CPList _stretchPaths;
    private CPList _mappedStretchPath;

    public bool HideSectionHeaderForNullSectionKeys;
    
    public CPGridViewDatasourceHelper()
    {
        this.SetupDSH();
    }
    
    /// <summary>
    /// Chains to the parameterless constructor, so all lists exist before the context id is stored.
    /// </summary>
    public CPGridViewDatasourceHelper(string contextId) : this()
    {
        _contextId = contextId;
    }
    
    private void SetupDSH()
    {
        this.AutoGenerateColumns = true;
        this._columnDefinitions = new CPList();
        this._columns = new CPList();
        this._fixedLeftColumnDefs = new CPList();
        this._fixedRightColumnDefs = new CPList();
        this.SectionKeys = new CPList();
        this.SectionData = new CPDictionary();
        this.SectionSortType = CPSectionSortType.Asc;   
    }

    public string ContextId {
        get {
            return _contextId;
        }
    }

    public CPTheme CurrentTheme {
        get {
            return ThemeManager.Theme(_contextId);
        }
    }
    
    public CPList Columns {
        get {
            return this._columns;
        }       
    }
    
    public CPList ColumnDefinitions {
        get {
            return this._columnDefinitions;
        }       
    }

    public CPList FixedLeftColumnDefinitions {
        get {
            return this._fixedLeftColumnDefs;
        }
    }

    public CPList FixedRightColumnDefinitions {
        get {
            return this._fixedRightColumnDefs;
        }
    }

    public CPList Data
    {
        get
        {
            return this.RawData;
        } 
        set
        {
            // Invalidation only happens when a different list reference is assigned. Items added
            // to or removed from the same list need an explicit InvalidateData call.
            if (this.RawData != value) {
                this.RawData = value;
                this.InvalidateData();
            }
        }
    }

    public bool SupportsStretchRows {get;set;}
    
    /// <summary>
    /// paths must hold CPRowPath items, because ResolveStretchRowIndex casts to that type.
    /// actualPaths is only stored and exposed to subclasses through MappedStretchPaths.
    /// </summary>
    public void SetStretchPaths(CPList paths, CPList actualPaths) {
        _stretchPaths = paths;
        _mappedStretchPath = actualPaths;
    }
    
    protected CPList StretchPaths {
        get {
            return _stretchPaths;
        }
    }

    protected CPList MappedStretchPaths {
        get {
            return _mappedStretchPath;
        }
    }
    
    /// <summary>
    /// Linear search that returns the position of the first matching path in the stretch list, or
    /// -1 when nothing matches or no paths were set. Example: with paths [(row 2, section 0), (row
    /// 5, section 1)], row 5 in section 1 gives 1.
    /// </summary>
    protected int ResolveStretchRowIndex(int row, int section) {
        if (_stretchPaths != null) {
            for (int i = 0; i < _stretchPaths.Count; i++) {
                CPRowPath path = (CPRowPath)_stretchPaths[i];
                if (path.RowIndex == row && path.SectionIndex == section) {
                    return i;
                }
            }
        }
        
        return -1;
    }
    
    public virtual bool IsStretchRow(int row, int section) {
        return ResolveStretchRowIndex(row, section) >= 0;
    }
    
    public virtual void OnSizeChanged(CPGridView gridView, double w, double h) {
        
    }
    
    public virtual void InvalidateData()
    {
        this.InvalidateData(true);
    }

    /// <summary>
    /// In auto mode, explicit definitions come first in their own order, followed by one generated
    /// column for each public property of RawData[0] whose name no definition uses as Key. Fixed
    /// left and right definitions are never added to _columns, but their keys still block
    /// duplicates. Any definition without a header gets its Key as header text. Example:
    /// definitions [Name], fixed left [Id], item properties Id, Name, Price gives _columns [Name,
    /// Price].
    /// </summary>
    public virtual void ProcessColumns()
    {
        _columns.Clear();
        if (this.AutoGenerateColumns && (this.RawData != null) && (this.RawData.Count > 0)) {
            CPDictionary colsByKey = new CPDictionary();
            int count = _columnDefinitions.Count;
            for (int i = 0; i < count; i++) {
                CPGridViewColumnDefinition col = (CPGridViewColumnDefinition)_columnDefinitions[i];
                if (col.headerText == null) {
                    col.headerText = col.Key;
                }
                _columns.Add(col);
                colsByKey[col.Key] = col.Key;
            }
            
            count = _fixedLeftColumnDefs.Count;
            for (int i = 0; i < count; i++) {
                CPGridViewColumnDefinition col = (CPGridViewColumnDefinition)_fixedLeftColumnDefs[i];
                if (col.headerText == null) {
                    col.headerText = col.Key;
                }
                colsByKey[col.Key] = col.Key;
            }
                    
            count = _fixedRightColumnDefs.Count;
            for (int i = 0; i < count; i++) {
                CPGridViewColumnDefinition col = (CPGridViewColumnDefinition)_fixedRightColumnDefs[i];
                if (col.headerText == null) {
                    col.headerText = col.Key;
                }
                colsByKey[col.Key] = col.Key;
            }
            
            // Only the first item is inspected, so properties that appear only on later items get
            // no column.
            CPList props = NativeReflectorUtility.GetPublicPropertyNames(this.RawData[0]);
            count = props.Count;
            for (int i = 0; i < count; i++) {
                string prop = (string)props[i];
                if (!colsByKey.ContainsKey(prop)) {
                    CPGridViewColumnDefinition col = new CPGridViewColumnDefinition(this.ContextId, prop, null, null);
                    col.headerText = prop;
                    this._columns.Add(col);
                }
            }
            
            
            // count holds the property count at this point. An item with no public properties and
            // no explicit columns still gets one value column, so the grid always has a column to
            // show.
            if ((count == 0) && (this._columns.Count == 0)) {
                CPGridViewValueColumnDefinition col = new CPGridViewValueColumnDefinition(this.ContextId);
                this.Columns.Add(col);
            }
        }
        else {
            // With auto-generation off or no data, only the explicit scrolling definitions are
            // copied, and header text is left as it is.
            UIUtility.AddRange(_columnDefinitions, _columns);
        }
    }

    /// <summary>
    /// Sections and DisplayData are cleared before columns and sections are rebuilt. Sections added
    /// earlier through AddSection are therefore dropped on every invalidation.
    /// </summary>
    public virtual void InvalidateData(bool invalidateColumns)
    {
        this.SectionData.Clear();
        this.SectionKeys.Clear();
        this.DisplayData = null;
        if (invalidateColumns) {
            this.ProcessColumns();
        }

        this.ProcessSections();
    }

    /// <summary>
    /// Adds a section without sorting or checking for duplicates. A repeated key replaces that
    /// key's data but appends a second entry to SectionKeys.
    /// </summary>
    public void AddSection(string key, CPList data)
    {
        this.SectionData[key] = data;
        this.SectionKeys.Add(key);
    }

    /// <summary>
    /// With no data nothing is built: DisplayData stays null and SectionKeys stays empty, so row
    /// counts are 0. Without a SectionKey the items are copied into DisplayData in order.
    /// </summary>
    protected virtual void ProcessSections()
    {
        if ((this.RawData != null) && (this.RawData.Count > 0)) {
            if ((this.SectionKey == null) || (this.SectionKey.Length == 0)) {
                this.DisplayData = new CPList(); 
                UIUtility.AddRange(RawData, DisplayData);
            }
            else {
                int count = this.RawData.Count;
                for (int i = 0; i < count; i++) {
                    object obj = this.RawData[i];
                    // The section value of each item is turned into a string, and a null value
                    // becomes the empty string, so all null-valued items share one section.
                    // Example: categories "B", "A", null, "B" produce keys B, A and "" with B
                    // holding two items, then sorted.
                    object secValue = NativeReflectorUtility.GetPropertyValue(this.SectionKey, obj);
                    string strVal = "";
                    if (secValue != null) {
                        strVal = NativeStringUtility.ToString(secValue);
                    }
                    CPList secData;
                    if (!this.SectionData.ContainsKey(strVal)) {
                        secData = new CPList();
                        this.SectionData[strVal] = secData;
                        this.SectionKeys.Add(strVal);
                    }
                    else {
                        secData = (CPList)this.SectionData[strVal];
                    }
                    secData.Add(obj);
                }           
                
                if (this.SectionKeys != null && this.SectionKeys.Count>0 && this.SectionSortType != CPSectionSortType.None ){
                    // The sort returns a new list that replaces SectionKeys. The direction flag is
                    // true only for Asc.
                    this.SectionKeys = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), this.SectionKeys, this.SectionSortType == CPSectionSortType.Asc );
                }
            }
        }
    }
    
    
    /// <summary>
    /// An index at or past the end yields null rather than throwing.
    /// </summary>
    public string ResolveSectionKey(int index) {
        if ( SectionKeys == null || SectionKeys.Count <= index )
            return null;
        return (string) SectionKeys[index];
    }
    
    public CPList ResolveSectionDataForKey(string key) {
        if (this.SectionData.ContainsKey(key)) {
            return (CPList)this.SectionData[key];
        }
        return null;
    }
    
    public CPList ResolveSectionData(int index) {
        
        if ( SectionKeys == null || SectionKeys.Count <= index )
            return null;
        return (CPList) this.SectionData[(string)SectionKeys[index]];
    }
    
    public bool AlwaysDisplaySectionHeaders {
        get;
        set;
    }
    
    /// <summary>
    /// The base returns the path unchanged. Value lookups, GetCell and MoveItem all pass paths
    /// through this before touching data, and MoveItem maps its result back with DeNormalizePath.
    /// </summary>
    public virtual CPCellPath NormalizePath(CPCellPath path) {
        return path;
    }

    public virtual CPCellPath DeNormalizePath(CPCellPath path) {
        return path;
    }

    /// <summary>
    /// Finds the row object for the path, then reads the property named by that scrolling column's
    /// Key.
    /// </summary>
    public virtual object ResolveDataValueForCell(CPCellPath path) {
        path = NormalizePath(path);
        object obj = this.LookupObjectforPath(path);
        return this.LookUpDataValueForObject(obj, path.ColumnIndex);
    }
    
    public virtual object ResolveDataObjectForRow(CPCellPath path) {
        path = NormalizePath(path);
        return this.LookupObjectforPath(path);
    }
    
    /// <summary>
    /// Column indexes refer to _columns only, not to fixed columns. An index past the end yields
    /// null.
    /// </summary>
    private object LookUpDataValueForObject(object obj, int column) {
        if (this._columns == null || column >= this._columns.Count)
            return null;
        
        return NativeReflectorUtility.GetPropertyValue(((CPGridViewColumnDefinition)_columns[column]).Key, obj);
    }
    
    /// <summary>
    /// Unsectioned data is indexed by RowIndex into DisplayData. Sectioned data picks the section
    /// by SectionIndex and then the row. A row past the end yields null.
    /// </summary>
    protected virtual object LookupObjectforPath(CPRowPath path) {
        object obj = null;
        if (path == null) {
            return null;
        }
        
        if (this.SectionKeys.Count == 0) {
            if (this.DisplayData != null && (this.DisplayData.Count > path.RowIndex)) {
                obj = this.DisplayData[path.RowIndex];
            }
        }
        else {
            CPList secData = (CPList)this.SectionData[(string)this.SectionKeys[path.SectionIndex]];
            if (secData.Count > path.RowIndex) {
                obj = secData[path.RowIndex];
            }
        }       
        
        return obj;
    }

    /// <summary>
    /// A linear scan with the platform equality check, where the first match wins. Unsectioned data
    /// gives a path carrying only the row index. Sectioned data gives (row, section, column 0).
    /// Empty data gives null.
    /// </summary>
    public virtual CPCellPath ResolveCellPathForData(object data)
    {
        if (this.DisplayData != null) {
            int count = this.DisplayData.Count;
            for (int i = 0; i < count; i++) {
                object item = this.DisplayData[i];
                if (NativeUIUtility.Utility().Equals(item, data)) {
                    return new CPCellPath(i);
                }
            }
        }
        else {
            int sectionCount = this.SectionKeys.Count;
            for (int j = 0; j < sectionCount; j++) {
                string key = (string)this.SectionKeys[j];
                CPList secData = (CPList)this.SectionData[key];
                int rowCount = secData.Count;
                for (int i = 0; i < rowCount; i++) {
                    object item = secData[i];
                    if (NativeUIUtility.Utility().Equals(item, data)) {
                        return new CPCellPath(i, j, 0);
                    }
                }
            }
        }
        return null;
    }

    public virtual int GetNumberOfColumnsInGrid()
    {
        return this._columns.Count;
    }
    
    public virtual int GetNumberOfFixedLeftColumnsInGrid()
    {
        return this._fixedLeftColumnDefs.Count;
    }
    
    public virtual int GetNumberOfFixedRightColumnsInGrid()
    {
        return this._fixedRightColumnDefs.Count;
    }

    /// <summary>
    /// Reports at least one section, so unsectioned data appears as section 0.
    /// </summary>
    public virtual int GetNumberOfSectionsInGrid()
    {
        int count = this.SectionKeys.Count;
        if (count == 0) {
            count = 1;
        }
        
        return count;
    }
    
    /// <summary>
    /// A section index past the end of the keys gives 0 rows rather than throwing.
    /// </summary>
    protected virtual int ResolveRowCount(int section) {
        int count = 0;
        if (this.SectionKeys == null || this.SectionKeys.Count == 0) {
            if (this.DisplayData == null) {
                count = 0;
            }
            else {
                count = this.DisplayData.Count;
            }
        }
        else {
            CPList secData = section < this.SectionKeys.Count ? (CPList)this.SectionData[(string)this.SectionKeys[section]] : null;
            count = secData != null ? secData.Count : 0;
        }
        return count;
    }

    public virtual int GetNumberOfRowsInSection(int section)
    {
        return this.ResolveRowCount(section);
    }

    /// <summary>
    /// The index must be within _columns. These three width methods do no range check.
    /// </summary>
    public virtual CPColumnWidth GetWidthForColumn(int columnIndex)
    {
        return ((CPGridViewColumnDefinition)this._columns[columnIndex]).Width;
    }

    public virtual CPColumnWidth GetWidthForFixedLeftColumn(int columnIndex)
    {
        return ((CPGridViewColumnDefinition)this._fixedLeftColumnDefs[columnIndex]).Width;        
    }
    
    public virtual CPColumnWidth GetWidthForFixedRightColumn(int columnIndex)
    {
        return ((CPGridViewColumnDefinition)this._fixedRightColumnDefs[columnIndex]).Width;
    }
    
 

    /// <summary>
    /// State is stored under the section key rather than the index, so it follows a section after
    /// sorting or MoveSection. A section without a key uses its index as text, for example "3".
    /// </summary>
    public virtual void UpdateSectionExpandedState(int section, bool isExpanded)
    {
        if (this.SectionExpandedLookup == null)
            this.SectionExpandedLookup = new CPDictionary();
        
        string key = ResolveKeyForSection(section);
        SectionExpandedLookup[key] = isExpanded;
    }
    
    protected virtual string ResolveKeyForSection(int section) {
        if (this.SectionKeys != null && this.SectionKeys.Count > section) {
            return (string)this.SectionKeys[section];
        }
        
        return section.ToString();
    }
    
    /// <summary>
    /// Sections count as expanded unless false has been stored for their key.
    /// </summary>
    public virtual bool IsSectionCollapsed(int section) {
        if (this.SectionExpandedLookup != null) {
            string key = ResolveKeyForSection(section);
            if (SectionExpandedLookup.ContainsKey(key)) {
                return (!(bool)SectionExpandedLookup[key]);
            }
        }
        return false;
    }
    
    protected virtual CPGridViewColumnDefinition ResolveColumnForIndex(int index)
    {
        return (CPGridViewColumnDefinition)this._columns[index];
    }
    
    /// <summary>
    /// Uses one combined index across fixed left, scrolling and fixed right columns, in that order.
    /// Example: 2 left, 3 scrolling and 1 right column map index 4 to Columns[2] and index 5 to
    /// FixedRightColumnDefinitions[0].
    /// </summary>
    public CPGridViewColumnDefinition GetColumnDefinitionForIndex(int colIndex) {
        CPGridViewColumnDefinition colDef;
        if (FixedLeftColumnDefinitions.Count > colIndex) {
            colDef = (CPGridViewColumnDefinition)FixedLeftColumnDefinitions[colIndex];
        } else if (_fixedLeftColumnDefs.Count + Columns.Count > colIndex) {
            colDef = (CPGridViewColumnDefinition)Columns[colIndex - FixedLeftColumnDefinitions.Count];
        } else {
            colDef = (CPGridViewColumnDefinition)FixedRightColumnDefinitions[colIndex - FixedLeftColumnDefinitions.Count - Columns.Count];
        }
        return colDef;
    }
 
    /// <summary>
    /// The column is chosen from the normalized path, but the column's GetCell receives the
    /// original path.
    /// </summary>
    public virtual CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
    {
        CPCellPath normPath = NormalizePath(path);
        if (normPath != null) {
            CPGridViewColumnDefinition colDef = this.ResolveColumnForIndex(normPath.ColumnIndex);
            if (colDef != null) {
                return colDef.GetCell(gridView, path, this);
            }
        }
        return null;
    }

    public virtual CPGridViewCellBase GetFixedLeftCell(CPGridView gridView, CPCellPath path)
    {
        CPCellPath normPath = NormalizePath(path);
        if (normPath != null) {
            CPGridViewColumnDefinition colDef = (CPGridViewColumnDefinition)this._fixedLeftColumnDefs[normPath.ColumnIndex];
            if (colDef != null) {
                return colDef.GetCell(gridView, path, this);
            }
        }
        return null;
    }
    
    public virtual CPGridViewCellBase GetFixedRightCell(CPGridView gridView, CPCellPath path)
    {
        CPCellPath normPath = NormalizePath(path);
        if (normPath != null) {
            CPGridViewColumnDefinition colDef = (CPGridViewColumnDefinition)this._fixedRightColumnDefs[normPath.ColumnIndex];
            if (colDef != null) {
                return colDef.GetCell(gridView, path, this);
            }
        }
        return null;
    }

    /// <summary>
    /// Reuses a dequeued "rowSep" cell when one is available. The background is reset every time
    /// because a reused cell may carry an older color.
    /// </summary>
    public virtual CPGridViewCellBase GetRowSeparatorCell(CPGridView gridView, int row, int section)
    {
        CPGridViewRowSeparatorCell separator = (CPGridViewRowSeparatorCell)gridView.DequeueReusableCellWithIdentifier("rowSep");
        if (separator == null) {
            separator = new CPGridViewRowSeparatorCell(this.ContextId, "rowSep");
        }
        separator.SetBackgroundColor(gridView.RowSeparatorColor);
        return separator;
    }
    
    public bool HideSectionHeadersWithNoData {get;set;}
    
    /// <summary>
    /// Two optional rules hide a header: the empty-string section that collects null key values,
    /// and sections whose data is missing or empty.
    /// </summary>
    public virtual bool DisplayHeaderForSection(CPGridView gridView, int section)
    {
        if (HideSectionHeaderForNullSectionKeys && this.SectionKeys.Count> section && ((string)this.SectionKeys[section]).Equals("")) {
            return false;
        }
        
        if (HideSectionHeadersWithNoData && SectionKeys.Count > section) {
            string s = (string)SectionKeys[section];
            CPList data = this.ResolveSectionDataForKey(s);
            if (data == null || data.Count == 0) {
                return false;
            }
        }
        return true;
    }

    public virtual bool DisplayFooterForSection(CPGridView gridView, int section)
    {
        return true;
    }

    public virtual CPGridViewCellBase GetHeaderCell(CPGridView gridView, CPCellPath path)
    {
        return ((CPGridViewColumnDefinition)this._columns[path.ColumnIndex]).GetHeaderCell(gridView, path);
    }
    
    public virtual CPGridViewCellBase GetFixedLeftHeaderCell(CPGridView gridView, CPCellPath path)
    {
        return ((CPGridViewColumnDefinition)this._fixedLeftColumnDefs[path.ColumnIndex]).GetHeaderCell(gridView, path);
    }
    
    public virtual CPGridViewCellBase GetFixedRightHeaderCell(CPGridView gridView, CPCellPath path)
    {
        return ((CPGridViewColumnDefinition)this._fixedRightColumnDefs[path.ColumnIndex]).GetHeaderCell(gridView, path);
    }

    /// <summary>
    /// A custom generator receives a path with row and column set to -1. Otherwise a reusable
    /// "sectionHeader" cell is shown with the section key as its text.
    /// </summary>
    public virtual CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
    {
        CPGridViewCellBase header = null;
        if (SectionHeaderCellGenerator != null) {
            header = SectionHeaderCellGenerator(gridView, new CPCellPath(-1, section, -1));
        } else {
            CPGridViewItemSectionHeaderCell sectionCell = (CPGridViewItemSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("sectionHeader");
            if (sectionCell == null) {
                sectionCell = new CPGridViewItemSectionHeaderCell(this.ContextId, CPTheme.ItemGuideStyleMedium, "sectionHeader", true);
            }
            if (SectionKeys.Count > section) {
                sectionCell.TextLabel.SetText((string)SectionKeys[section]);
            }
            header = sectionCell;
        }
        return header;
    }
    
    public virtual CPGridViewCellBase GetSectionFooterCell(CPGridView gridView, int section)
    {
        if (SectionFooterCellGenerator != null) {
            return SectionFooterCellGenerator(gridView, new CPCellPath(-1, section, -1));
        }
        return null;
    }

    /// <summary>
    /// Only the order of SectionKeys changes, since SectionData is keyed by string. Without
    /// sections nothing moves and from is returned.
    /// </summary>
    public virtual int MoveSection(int from, int to)
    {
        if (SectionData != null && SectionData.Count > 0) {
            SwapData(SectionKeys, from, to);
            return to;
        }
        return from;
    }

    /// <summary>
    /// A negative target section returns the target unchanged. Sectioned data swaps rows inside the
    /// source section only. Unsectioned data swaps in both Data and DisplayData so the two stay
    /// aligned.
    /// </summary>
    public virtual CPCellPath MoveItem(CPCellPath from, CPCellPath to)
    {
        if (to.SectionIndex < 0) {
            return to;
        }
        
        from = NormalizePath(from);
        to = NormalizePath(to);
        
        if (SectionData != null && SectionData.Count > 0) {
            string secKey = (string)SectionKeys[from.SectionIndex];
            CPList secData = (CPList)SectionData[secKey];
            SwapData(secData, from.RowIndex, to.RowIndex);
        } else {
            SwapData(Data, from.RowIndex, to.RowIndex);
            SwapData(DisplayData, from.RowIndex, to.RowIndex);
        }
        
        return DeNormalizePath(to);
    }
    
    protected void SwapData(CPList list, int from, int to) {
        ArrayUtility.SwapData(list, from, to);
    }
    
    public virtual void Unload() {
  
    }    
}
}
