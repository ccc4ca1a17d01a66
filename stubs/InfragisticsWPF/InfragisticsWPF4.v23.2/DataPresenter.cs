// Compile-only stand-in for the outside WPF data presenter (Infragistics.Windows.DataPresenter: XamDataGrid,
// XamTreeGrid, field layouts, records, cells, customizations and the Excel exporter): the members the parts'
// XAML and code set or call. WPF does not run under Mono, so nothing here shows rows.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using Infragistics.Windows.DataPresenter.Events;

namespace Infragistics.Windows.DataPresenter
{
    public abstract class DataPresenterBase : Control
    {
        public IEnumerable DataSource { get; set; }
        public FieldLayoutSettings FieldLayoutSettings { get; set; }
        public FieldSettings FieldSettings { get; set; } = new FieldSettings();
        public FieldLayoutCollection FieldLayouts { get; } = new FieldLayoutCollection();
        public RecordCollection Records { get; } = new RecordCollection();
        public event EventHandler<InitializeRecordEventArgs> InitializeRecord;
        public event EventHandler<AssigningFieldLayoutToItemEventArgs> AssigningFieldLayoutToItem;

        public void LoadCustomizations(Stream stream, CustomizationType customizationType) { }
        public void SaveCustomizations(Stream stream, bool includeAll) { }
        public DataRecord GetRecordFromDataItem(object dataItem, bool recursive) => null;
        public bool BringCellIntoView(Cell cell) => false;
    }

    public class XamDataGrid : DataPresenterBase
    {
    }

    public class XamTreeGrid : DataPresenterBase
    {
    }

    public enum CustomizationType { None, All }

    public class FieldLayoutSettings
    {
        public bool AutoGenerateFields { get; set; }
    }

    public class FieldSettings
    {
        public bool AllowRecordFiltering { get; set; }
    }

    public class FieldLayoutCollection : ObservableCollection<FieldLayout>
    {
    }

    public class FieldLayout
    {
        public FieldCollection Fields { get; } = new FieldCollection();
        public ObservableCollection<FieldItem> FieldItems { get; } = new ObservableCollection<FieldItem>();
        public ObservableCollection<RecordFilter> RecordFilters { get; } = new ObservableCollection<RecordFilter>();
    }

    public class RecordFilter
    {
        public void Clear() { }
    }

    public class FieldCollection : ObservableCollection<Field>
    {
    }

    public class FieldItem
    {
        public string Name { get; set; }
    }

    public class Field : FieldItem
    {
        public FieldLength Width { get; set; }
        public BindingBase AlternateBinding { get; set; }
        public Type DataType { get; set; }
        public string Format { get; set; }
        public void PerformAutoSize() { }
    }

    public struct FieldLength
    {
        public static FieldLength Auto => new FieldLength();
    }

    public class RecordCollection : ObservableCollection<Record>
    {
        public void ExpandAll(bool recursive) { }
    }

    public abstract class Record
    {
        public bool IsExpanded { get; set; }
        public DataPresenterBase DataPresenter { get; set; }
    }

    public class DataRecord : Record
    {
        public object DataItem { get; set; }
        public CellCollection Cells { get; } = new CellCollection();
    }

    public class CellCollection : Collection<Cell>
    {
    }

    public class Cell
    {
        public object Value { get; set; }
    }

    public class CellValuePresenter : Control
    {
        public static CellValuePresenter FromCell(Cell cell) => null;
    }
}

namespace Infragistics.Windows.DataPresenter.Events
{
    public class InitializeRecordEventArgs : RoutedEventArgs
    {
        public Record Record { get; set; }
    }

    public class AssigningFieldLayoutToItemEventArgs : RoutedEventArgs
    {
    }
}

namespace Infragistics.Windows.DataPresenter.ExcelExporter
{
    using Infragistics.Documents.Excel;

    public class FormatSettings
    {
        public ExcelDefaultableBoolean ShrinkToFit { get; set; }
        public CellBorderLineStyle BorderStyle { get; set; }
        public Color BorderColor { get; set; }
        public Color FontColor { get; set; }
        public FontWeight FontWeight { get; set; }
        public Color FillPatternBackgroundColor { get; set; }
        public Color FillPatternForegroundColor { get; set; }
        public FillPatternStyle FillPattern { get; set; }
    }

    public class DataPresenterExcelExporter
    {
        public event EventHandler<CellExportingEventArgs> CellExporting;
        public static void SetExcelCellFormatSettings(FieldSettings fieldSettings, FormatSettings settings) { }
        public static void SetExcelLabelFormatSettings(FieldSettings fieldSettings, FormatSettings settings) { }
        public void Export(DataPresenterBase dataPresenter, string fileName, WorkbookFormat workbookFormat) { }
    }

    public class CellExportingEventArgs : EventArgs
    {
        public object Value { get; set; }
        public DataRecord Record { get; set; }
        public int CurrentColumnIndex { get; set; }
        public FormatSettings FormatSettings { get; set; }
    }
}
