// Stand-in for the small chart-library types that the series classes of part 027 (linked into this project) build on: data points and their collections, chart component interfaces, designer attributes.
using System;
using System.Collections;
using System.ComponentModel;

namespace Infragistics.Shared
{
    [AttributeUsage(AttributeTargets.All)]
    internal class LocalizedDescriptionAttribute : DescriptionAttribute
    {
        public LocalizedDescriptionAttribute(string id) : base(id) { }
    }
}

namespace Infragistics.Win.UltraWinChart
{
    public enum PersistenceMode { Attribute, InnerProperty }

    [AttributeUsage(AttributeTargets.All)]
    public class PersistenceModeAttribute : Attribute
    {
        public PersistenceModeAttribute(PersistenceMode mode) { }
    }
}

namespace Infragistics.UltraChart.Resources.Editor
{
    public class ChartCollectionObjectConverter : ExpandableObjectConverter { }
}

namespace Infragistics.UltraChart.Shared.Provider
{
    public interface ISeries
    {
        IProvideDataPoints GetPoints();
    }

    public interface IProvideDataPoints
    {
        int Count { get; }
        object this[int index] { get; }
    }
}

namespace Infragistics.UltraChart.Core.Primitives { }

namespace Infragistics.UltraChart.Layout.Core { }

namespace Infragistics.UltraChart.Resources
{
    public enum CacheLevel { LayerLevelCache }

    public interface IChartComponent
    {
        void Invalidate(CacheLevel level);
    }

    public interface IProvideChartComponent
    {
        IChartComponent ChartComponent { get; set; }
    }
}

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class PaintElementCollection : CollectionBase
    {
        public PaintElementCollection(IChartComponent component) { Component = component; }
        public IChartComponent Component { get; set; }
    }

    public class DataPointBase
    {
        public bool DataBound { get; set; }
    }

    public class XYDataPoint : DataPointBase
    {
        public XYDataPoint Clone() => (XYDataPoint)MemberwiseClone();
    }

    public class XYZDataPoint : DataPointBase, ICloneable
    {
        object ICloneable.Clone() => MemberwiseClone();
    }

    public class TreeMapDataPoint : DataPointBase
    {
        public double SizeValue { get; set; }
        public TreeMapDataPoint Clone() => (TreeMapDataPoint)MemberwiseClone();
    }

    public abstract class DataPointCollection : Shared.Provider.IProvideDataPoints, IProvideChartComponent
    {
        protected readonly ArrayList List = new ArrayList();
        protected DataPointCollection(IChartComponent component) { ChartComponent = component; }
        public IChartComponent ChartComponent { get; set; }
        public int Count => List.Count;
        object Shared.Provider.IProvideDataPoints.this[int index] => List[index];
        public void CopyTo(Array array, int index) => List.CopyTo(array, index);
        protected int AddPoint(DataPointBase point) => List.Add(point);
        public void Remove(DataPointBase point) => List.Remove(point);
        public void SetNoUpdate(bool noUpdate) { }
        protected abstract DataPointCollection OnClone();
        protected abstract object OnAddNew();
    }
}

namespace Infragistics.UltraChart.Data.Series
{
    public abstract class SeriesDataAppearance
    {
        protected SeriesDataAppearance(Resources.IChartComponent component) { }
        public object DataSource { get; set; }
    }
}
