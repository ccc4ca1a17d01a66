// Stand-in for Infragistics.Documents.Excel.Worksheet, its rows, columns, cells and display options (0-based indexes over a ClosedXML sheet).
using System;
using System.Runtime.CompilerServices;
using ClosedXML.Excel;

namespace Infragistics.Documents.Excel
{
    public class Worksheet
    {
        private static readonly ConditionalWeakTable<IXLWorksheet, Worksheet> Wrappers = new ConditionalWeakTable<IXLWorksheet, Worksheet>();

        internal readonly IXLWorksheet Sheet;

        // One wrapper per sheet, so that display options set through it stay with the sheet.
        internal static Worksheet For(IXLWorksheet sheet) => Wrappers.GetValue(sheet, s => new Worksheet(s));

        private Worksheet(IXLWorksheet sheet)
        {
            Sheet = sheet;
            Rows = new WorksheetRowCollection(sheet);
            Columns = new WorksheetColumnCollection(sheet);
            DisplayOptions = new DisplayOptions(sheet);
        }

        public string Name
        {
            get => Sheet.Name;
            set => Sheet.Name = value;
        }

        public WorksheetRowCollection Rows { get; }

        public WorksheetColumnCollection Columns { get; }

        public DisplayOptions DisplayOptions { get; }
    }

    public class WorksheetRowCollection
    {
        private readonly IXLWorksheet _sheet;

        internal WorksheetRowCollection(IXLWorksheet sheet)
        {
            _sheet = sheet;
        }

        public WorksheetRow this[int index] => new WorksheetRow(_sheet, index);
    }

    public class WorksheetRow
    {
        internal WorksheetRow(IXLWorksheet sheet, int index)
        {
            Cells = new WorksheetCellCollection(sheet, index);
            CellFormat = new WorksheetCellFormat(() => sheet.Row(index + 1).Style);
        }

        public WorksheetCellCollection Cells { get; }

        public IWorksheetCellFormat CellFormat { get; }
    }

    public class WorksheetCellCollection
    {
        private readonly IXLWorksheet _sheet;
        private readonly int _row;

        internal WorksheetCellCollection(IXLWorksheet sheet, int row)
        {
            _sheet = sheet;
            _row = row;
        }

        public WorksheetCell this[int index] => new WorksheetCell(_sheet.Cell(_row + 1, index + 1));
    }

    public class WorksheetCell
    {
        private readonly IXLCell _cell;

        internal WorksheetCell(IXLCell cell)
        {
            _cell = cell;
            CellFormat = new WorksheetCellFormat(() => cell.Style);
        }

        public IWorksheetCellFormat CellFormat { get; }

        // Empty cells give Nothing; numbers come back as Double.
        public object Value
        {
            get
            {
                var value = _cell.Value;
                switch (value.Type)
                {
                    case XLDataType.Blank: return null;
                    case XLDataType.Boolean: return value.GetBoolean();
                    case XLDataType.Number: return value.GetNumber();
                    case XLDataType.DateTime: return value.GetDateTime();
                    case XLDataType.TimeSpan: return value.GetTimeSpan();
                    default: return value.ToString();
                }
            }
            set
            {
                switch (value)
                {
                    case null:
                    case DBNull _: _cell.Value = Blank.Value; break;
                    case string s: _cell.Value = s; break;
                    case bool b: _cell.Value = b; break;
                    case DateTime d: _cell.Value = d; break;
                    case TimeSpan t: _cell.Value = t; break;
                    case char _: _cell.Value = value.ToString(); break;
                    case IConvertible c when !(value is Enum): _cell.Value = c.ToDouble(null); break;
                    default: _cell.Value = value.ToString(); break;
                }
            }
        }
    }

    public class WorksheetColumnCollection
    {
        private readonly IXLWorksheet _sheet;

        internal WorksheetColumnCollection(IXLWorksheet sheet)
        {
            _sheet = sheet;
        }

        public WorksheetColumn this[int index] => new WorksheetColumn(_sheet.Column(index + 1));
    }

    public class WorksheetColumn
    {
        private readonly IXLColumn _column;

        internal WorksheetColumn(IXLColumn column)
        {
            _column = column;
            CellFormat = new WorksheetCellFormat(() => column.Style);
        }

        public IWorksheetCellFormat CellFormat { get; }

        // In 1/256ths of the width of a character.
        public int Width
        {
            get => (int)Math.Round(_column.Width * 256);
            set => _column.Width = value / 256.0;
        }
    }

    public class DisplayOptions
    {
        private readonly IXLWorksheet _sheet;
        private bool _panesAreFrozen;

        internal DisplayOptions(IXLWorksheet sheet)
        {
            _sheet = sheet;
            FrozenPaneSettings = new FrozenPaneSettings(this);
        }

        public FrozenPaneSettings FrozenPaneSettings { get; }

        public bool PanesAreFrozen
        {
            get => _panesAreFrozen;
            set { _panesAreFrozen = value; Apply(); }
        }

        internal void Apply()
        {
            if (_panesAreFrozen)
                _sheet.SheetView.Freeze(FrozenPaneSettings.FrozenRows, FrozenPaneSettings.FrozenColumns);
            else
                _sheet.SheetView.Freeze(0, 0);
        }
    }

    public class FrozenPaneSettings
    {
        private readonly DisplayOptions _owner;
        private int _frozenRows, _frozenColumns;

        internal FrozenPaneSettings(DisplayOptions owner)
        {
            _owner = owner;
        }

        public int FrozenRows
        {
            get => _frozenRows;
            set { _frozenRows = value; _owner.Apply(); }
        }

        public int FrozenColumns
        {
            get => _frozenColumns;
            set { _frozenColumns = value; _owner.Apply(); }
        }
    }
}
