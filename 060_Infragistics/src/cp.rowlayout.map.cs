/*
 * Keeps a hit-testing map of laid-out rectangles: rows in a panel and, inside each row, its items,
 * with optional spacer rows below a row and separator items to the right of an item.
 * CPRowLayoutMap holds the current rows in the order they were added. Reset moves them into a pool
 * that AddRowInternal draws from before it allocates, so the map can be refilled after Reset
 * without creating new row objects. Each row pools its own items the same way through Reset and
 * AddItem. ResolveRowForPoint and ResolveItemForPoint return the first rectangle that strictly
 * contains a point, and Clone makes deep copies of rows and items.
 */
using System;

using System.Windows;

namespace Infragistics
{
    public class CPRowLayoutMap
    {
        /// <summary>
        /// Rows currently in the map, spacer rows included, in the order they were added; a row's
        /// DisplayIndex is its position in this list at the moment it was added.
        /// </summary>
        CPList _rows;
        /// <summary>
        /// Pool of rows released by Reset, created on first Reset; AddRowInternal reuses the most
        /// recently pooled row first.
        /// </summary>
        CPList _unusedRows;
        /// <summary>
        /// rowId passed to the most recent AddRow; Reset does not clear it, so it survives until
        /// the next AddRow.
        /// </summary>
        string _lastRowId;

        /// <summary>
        /// Sentinel values for internalRowIndex that IsRowSep (-1) and IsZeroBasedRowSpacing (-2)
        /// compare against.
        /// </summary>
        public static int CPRowLayoutRowSepInternalRowIndex = -1;
        public static int CPRowLayoutPreRowSepInternalRowIndex = -2;

        /// <summary>
        /// The four size properties are only stored here; the only place this file touches them is
        /// Clone, which copies them.
        /// </summary>
        public double DisplayPortWidth { get; set; }

        public double DisplayPortHeight { get; set; }

        public double ContentWidth { get; set; }

        public double ContentHeight { get; set; }

        public CPRowLayoutMap()
        {
            _rows = new CPList();
        }

        /// <summary>
        /// Each row is reset before pooling, which moves that row's items into its own item pool,
        /// so a reused row brings reusable items with it; rectangles and ids stay stale until
        /// AddRowInternal overwrites them.
        /// </summary>
        public void Reset()
        {
            if(_unusedRows == null)
            {
                _unusedRows = new CPList();
            }

            for(int i = 0; i < _rows.Count; i++)
            {
                var r = (CPRowLayoutMappedRow)_rows[i];
                r.Reset();
                _unusedRows.Add(r);
            }

            _rows.Clear();
        }

        /// <summary>
        /// Adds the row and, when hasSpacingAfter is set, a spacer row directly beneath it with the
        /// same x, width, rowId and indexes. For example, y 100, h 40 and spacing 8 give a spacer
        /// at y 140 with height 8. The returned row is always the non-spacer one, and one call
        /// takes up one or two display indexes.
        /// </summary>
        public CPRowLayoutMappedRow AddRow(double x, double y, double w, double h, string rowId, int rowIndex, int internalRowIndex, double internalRowSpacing, bool hasSpacingAfter)
        {
            var row = AddRowInternal(x, y, w, h, rowId, rowIndex, internalRowIndex, false);

            if(hasSpacingAfter)
            {
                AddRowInternal(x, y + h, w, internalRowSpacing, rowId, rowIndex, internalRowIndex, true);
            }

            _lastRowId = rowId;

            return row;
        }

        /// <summary>
        /// The display index is _rows.Count before the add, so the first row gets 0, its spacer 1,
        /// and the next row 2.
        /// </summary>
        CPRowLayoutMappedRow AddRowInternal(double x, double y, double w, double h, string rowId, int rowIndex, int internalRowIndex, bool isSpacer)
        {
            CPRowLayoutMappedRow row;
            
            if(_unusedRows == null || _unusedRows.Count == 0)
            {
                row = new CPRowLayoutMappedRow(x, y, w, h, rowId, rowIndex, internalRowIndex, _rows.Count, isSpacer);
            }
            else
            {
                int lastIndex = _unusedRows.Count - 1;
                // A pooled row keeps its item pool; only its rectangle and indexes are overwritten
                // here.
                row = (CPRowLayoutMappedRow)_unusedRows[lastIndex];
                row.UpdateRect(x, y, w, h);
                row.UpdateIndexes(rowId, rowIndex, internalRowIndex, _rows.Count, isSpacer);
                _unusedRows.RemoveAt(lastIndex);
            }
            
            _rows.Add(row);

            return row;
        }

        /// <summary>
        /// Returns the live list rather than a copy, so changes made through it bypass the pool and
        /// the display-index numbering.
        /// </summary>
        public CPList Rows
        {
            get
            {
                return _rows;
            }
        }

        /// <summary>
        /// Scans rows in insertion order and the first match wins. Because ContainsPoint uses
        /// strict inequalities, a point exactly on the edge shared by a row ending at y 140 and its
        /// spacer starting at y 140 matches neither.
        /// </summary>
        public CPRowLayoutMappedRow ResolveRowForPoint(double x, double y)
        {
            for(int i = 0; i < _rows.Count; i++)
            {
                var mr = (CPRowLayoutMappedRow)_rows[i];
                if(mr.ContainsPoint(x, y))
                {
                    return mr;
                }
            }
            return null;
        }

        public string LastRowId
        {
            get
            {
                return _lastRowId;
            }
        }

        /// <summary>
        /// Rows are deep-copied through their own Clone. The pool is not copied, so the clone
        /// creates its own pool on its first Reset.
        /// </summary>
        public CPRowLayoutMap Clone()
        {
            CPRowLayoutMap clone = new CPRowLayoutMap();

            for(int iRow = 0; iRow < _rows.Count; iRow++)
            {
                clone._rows.Add(((CPRowLayoutMappedRow)_rows[iRow]).Clone());
            }

            clone.DisplayPortWidth = this.DisplayPortWidth;
            clone.DisplayPortHeight = this.DisplayPortHeight;
            clone.ContentWidth = this.ContentWidth;
            clone.ContentHeight = this.ContentHeight;
            clone._lastRowId = this._lastRowId;

            return clone;
        }
    }

    /// <summary>
    /// Rectangle shared by rows and items; UpdateRect lets a pooled object be moved without
    /// creating a new one.
    /// </summary>
    public class CPRowLayoutMappedBase
    {
        protected double _x, _y, _w, _h;

        public CPRowLayoutMappedBase(double x, double y, double w, double h)
        {
            _x = x;
            _y = y;
            _w = w;
            _h = h;
        }

        public void UpdateRect(double x, double y, double w, double h)
        {
            _x = x;
            _y = y;
            _w = w;
            _h = h;
        }

        public double X
        {
            get
            {
                return _x;
            }
        }

        public double Y
        {
            get
            {
                return _y;
            }
        }

        public double W
        {
            get
            {
                return _w;
            }
        }

        public double H
        {
            get
            {
                return _h;
            }
        }

        /// <summary>
        /// Open interval on every side: with x 10 and w 20, only points with x strictly between 10
        /// and 30 match, and the same applies vertically.
        /// </summary>
        public bool ContainsPoint(double x, double y)
        {
            return y < _y + _h && y > _y && x < _x + _w && x > _x;
        }
    }

    /// <summary>
    /// Row rectangle that carries its indexes and its own list of mapped items, with an item pool
    /// that mirrors the map's row pooling.
    /// </summary>
    public class CPRowLayoutMappedRow : CPRowLayoutMappedBase
    {
        /// <summary>
        /// True for spacer rows created through AddRow's hasSpacingAfter, exposed as
        /// IsInternalRowSpacer.
        /// </summary>
        bool _isSpaceBetweenRows;

        int _rowIndex;

        int _internalRowIndex;
        int _displayIndex;

        CPList _items;
        CPList _unUsedItems;
        string _rowId;

        public CPRowLayoutMappedRow(double x, double y, double w, double h, string rowId, int rowIndex, int internalRowIndex, int displayIndex, bool isSpaceBetweenRows) : base(x, y, w, h)
        {
            _rowId = rowId;
            _rowIndex = rowIndex;
            _internalRowIndex = internalRowIndex;
            _isSpaceBetweenRows = isSpaceBetweenRows;
            _displayIndex = displayIndex;
            _items = new CPList();
        }

        public bool IsInternalRowSpacer
        {
            get
            {
                return _isSpaceBetweenRows;
            }
        }

        public CPList Items
        {
            get
            {
                return _items;
            }
        }

        public string RowId
        {
            get
            {
                return _rowId;
            }
        }

        /// <summary>
        /// Unlike the map's Reset, items are not reset individually; each keeps its old rectangle
        /// and id until AddItem overwrites them.
        /// </summary>
        public void Reset()
        {
            if(_unUsedItems == null)
            {
                _unUsedItems = new CPList();
            }
            for(int i = 0; i < _items.Count; i++)
            {
                var mr = (CPRowLayoutMappedItem)_items[i];
                _unUsedItems.Add(mr);
            }
            _items.Clear();
        }

        public void UpdateIndexes(string rowId, int rowIndex, int internalRowIndex, int displayIndex, bool isSpaceBetweenRows)
        {
            _rowId = rowId;
            _rowIndex = rowIndex;
            _internalRowIndex = internalRowIndex;
            _isSpaceBetweenRows = isSpaceBetweenRows;
            _displayIndex = displayIndex;
        }

        public int Index
        {
            get
            {
                return _rowIndex;
            }
        }

        public int DisplayIndex
        {
            get
            {
                return _displayIndex;
            }
        }

        public int SubIndex
        {
            get
            {
                return _internalRowIndex;
            }
        }

        /// <summary>
        /// Depends only on the -1 sentinel in internalRowIndex and is independent of the
        /// IsInternalRowSpacer flag.
        /// </summary>
        public bool IsRowSep
        {
            get
            {
                return _internalRowIndex == CPRowLayoutMap.CPRowLayoutRowSepInternalRowIndex;
            }
        }

        public bool IsZeroBasedRowSpacing
        {
            get
            {
                return _internalRowIndex == CPRowLayoutMap.CPRowLayoutPreRowSepInternalRowIndex;
            }
        }

        public CPRowLayoutMappedItem ResolveItemForPoint(double x, double y)
        {
            for (int i = 0; i < _items.Count; i++)
            {
                var mr = (CPRowLayoutMappedItem)_items[i];
                if (mr.ContainsPoint(x, y))
                {
                    return mr;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the first item with a matching id. A separator shares its item's id but is added
        /// after that item, so the non-separator item is found first.
        /// </summary>
        public CPRowLayoutMappedItem ResolveItemForId(string itemId)
        {
            for(int i = 0; i < _items.Count; i++)
            {
                var mr = (CPRowLayoutMappedItem)_items[i];
                if(CPStringUtility.AreStringsEqual(mr.ItemId, itemId))
                {
                    return mr;
                }
            }
            return null;
        }

        /// <summary>
        /// The separator sits immediately to the right, at x + w, with width sepSize and the same y
        /// and height. For example, x 0, w 120 and sepSize 4 give a separator at x 120 with width
        /// 4.
        /// </summary>
        public void AddItem(double x, double y, double w, double h, string itemId, double sepSize, bool hasSep)
        {
            AddItem(x, y, w, h, itemId, false);

            if(hasSep)
            {
                AddItem(x + w, y, sepSize, h, itemId, true);
            }
        }

        /// <summary>
        /// Private overload, picked by its bool parameter; it reuses the most recently pooled item
        /// before allocating a new one.
        /// </summary>
        void AddItem(double x, double y, double w, double h, string itemId, bool isSep)
        {
            CPRowLayoutMappedItem item = null;
            if(_unUsedItems == null || _unUsedItems.Count == 0)
            {
                item = new CPRowLayoutMappedItem(x, y, w, h, itemId, isSep);
            }
            else
            {
                int lastIndex = _unUsedItems.Count - 1;
                item = (CPRowLayoutMappedItem)_unUsedItems[lastIndex];
                item.UpdateRect(x, y, w, h);
                item.Update(itemId, isSep);
                _unUsedItems.RemoveAt(lastIndex);
            }
            _items.Add(item);
        }

        /// <summary>
        /// ItemWidthPartValue and TotalStarWidth are only stored here and copied by Clone.
        /// </summary>
        public double ItemWidthPartValue { get; set; }

        public double TotalStarWidth { get; set; }

        /// <summary>
        /// Items are deep-copied, but the item pool is not, so the clone starts with none.
        /// </summary>
        public CPRowLayoutMappedRow Clone()
        {
            var clone = new CPRowLayoutMappedRow(_x, _y, _w, _h, _rowId, _rowIndex, _internalRowIndex, _displayIndex, _isSpaceBetweenRows);

            for(int iItem = 0; iItem < _items.Count; iItem++)
            {
                clone._items.Add(((CPRowLayoutMappedItem)_items[iItem]).Clone());
            }

            clone.ItemWidthPartValue = this.ItemWidthPartValue;
            clone.TotalStarWidth = this.TotalStarWidth;

            return clone;
        }
    }

    /// <summary>
    /// Item rectangle with the id of the item it belongs to and a flag marking the separator
    /// rectangle that AddItem places after it.
    /// </summary>
    public class CPRowLayoutMappedItem : CPRowLayoutMappedBase
    {
        bool _isSep;
        string _itemId;
        
        public CPRowLayoutMappedItem(double x, double y, double w, double h, string itemId, bool isSep) : base(x, y, w, h)
        {
            _itemId = itemId;
            _isSep = isSep;
        }

        public void Update(string itemId, bool isSep)
        {
            _itemId = itemId;
            _isSep = isSep;
        }

        public bool IsItemSep
        {
            get
            {
                return _isSep;
            }
        }

        public string ItemId
        {
            get
            {
                return _itemId;
            }
        }

        public CPRowLayoutMappedItem Clone()
        {
            return new CPRowLayoutMappedItem(_x, _y, _w, _h, _itemId, _isSep);
        }
    }
}
