// Compile-only stand-in for the outside WPF pivot data model (Infragistics.Olap and Infragistics.Olap.FlatData:
// DataSourceBase, FlatDataSource, cube and dimension metadata, hierarchy descriptors, aggregators and the
// dynamic type builder): the members 002's UC_Pivot and FSmartViewsForXamPivotGrid set or call. 022 holds a
// WinForms FlatDataSource with another API on the library's missing OLAP core, so it is not used here.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;

namespace Infragistics.Olap
{
    public interface IAreaItemViewModel
    {
    }

    public interface IFilterViewModel : IAreaItemViewModel
    {
    }

    public interface IMeasureViewModel : IAreaItemViewModel
    {
        string Caption { get; }
    }

    public interface IAggregator
    {
    }

    public class CountAggregator : IAggregator
    {
    }

    public enum AggregatorType { None, Sum, Count, Min, Max, Average, AverageOfChildren, Std, Calculated, Unknown }

    public static class AggregationHelper
    {
        public static IAggregator GetDefaultAggregator(Type dataType, AggregatorType aggregatorType) => null;
    }

    public class OlapCell
    {
        public object Value { get; set; }
    }

    public class OlapCellCollection
    {
        public OlapCell this[int rowIndex, int columnIndex] => null;
    }

    public class OlapResult
    {
        public OlapCellCollection Cells { get; } = new OlapCellCollection();
    }

    public abstract class DataSourceBase : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;
        public OlapResult Result { get; set; }
        public bool IsBusy { get; set; }
        public ObservableCollection<IAreaItemViewModel> Columns { get; set; } = new ObservableCollection<IAreaItemViewModel>();
        public ObservableCollection<IAreaItemViewModel> Rows { get; set; } = new ObservableCollection<IAreaItemViewModel>();
        public ObservableCollection<IAreaItemViewModel> Measures { get; set; } = new ObservableCollection<IAreaItemViewModel>();
        public ObservableCollection<SortDescription> SortDescriptors { get; } = new ObservableCollection<SortDescription>();
        public static ObservableCollection<IAreaItemViewModel> GenerateInitialItems(string items) => new ObservableCollection<IAreaItemViewModel>();
        public void SetMeasureAggregator(IMeasureViewModel measure, IAggregator aggregator) { }
        public void RefreshGrid() { }
        public void PivotGrid() { }
    }

    public class DynamicTypePropertyInfo
    {
        public string PropertyName { get; set; }
        public Type PropertyType { get; set; }
    }

    public class DynamicTypeBuilder
    {
        public string DynamicAssemblyName { get; set; }
        public string DynamicTypeName { get; set; }
        public Type GenerateType(IList<DynamicTypePropertyInfo> properties) => null;
    }
}

namespace Infragistics.Olap.FlatData
{
    public enum DimensionsGenerationMode { Mixed, Metadata, AllPublicProperties }

    public enum DimensionType { Dimension, Measure, Hierarchy }

    public class FlatDataSource : DataSourceBase
    {
        public DimensionsGenerationMode DimensionsGenerationMode { get; set; }
        public System.Collections.IEnumerable ItemsSource { get; set; }
        public Collection<HierarchyDescriptor> HierarchyDescriptors { get; } = new Collection<HierarchyDescriptor>();
        public Collection<CubeMetadata> CubesSettings { get; } = new Collection<CubeMetadata>();
        public void CollapseToLevelAsync(IFilterViewModel filterViewModel, FlatLevel level) { }
        public void ExpandAllLevelsAsync(IFilterViewModel filterViewModel) { }
        public void SaveCustomizations(Stream stream) { }
        public void LoadCustomizations(Stream stream) { }
    }

    public class FlatLevel
    {
    }

    public class CubeMetadata
    {
        public string DisplayName { get; set; }
        public string DataTypeFullName { get; set; }
        public Collection<DimensionMetadata> DimensionSettings { get; } = new Collection<DimensionMetadata>();
    }

    public class DimensionMetadata
    {
        public string SourcePropertyName { get; set; }
        public string DisplayName { get; set; }
        public string DisplayFormat { get; set; }
        public DimensionType DimensionType { get; set; }
        public IAggregator Aggregator { get; set; }
    }

    public class HierarchyDescriptor
    {
        public string SourcePropertyName { get; set; }
        public Type AppliesToPropertiesOfType { get; set; }
        public Collection<HierarchyLevelDescriptor> LevelDescriptors { get; } = new Collection<HierarchyLevelDescriptor>();
        public void AddLevel<T>(Func<T, object> levelExpression, string levelName) { }
    }

    public class HierarchyLevelDescriptor
    {
        public string LevelName { get; set; }
        public string LevelExpressionPath { get; set; }
    }

    public static class DateTimeExtensions
    {
        public static string MonthShort(this DateTime date) => null;
    }
}
