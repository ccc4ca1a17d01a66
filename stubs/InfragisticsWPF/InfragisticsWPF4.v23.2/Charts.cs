// Compile-only stand-in for the outside WPF chart controls (Infragistics.Controls.Charts: XamDataChart with
// its axes, series, overlays and layers, XamCategoryChart, XamPieChart, Legend): the members the parts'
// XAML and code set or call. WPF does not run under Mono, so nothing here draws.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Charts
{
    public class XamDataChart : Control
    {
        public AxisCollection Axes { get; } = new AxisCollection();
        public SeriesCollection Series { get; } = new SeriesCollection();
        public bool IsHorizontalZoomEnabled { get; set; }
        public bool IsVerticalZoomEnabled { get; set; }
        public object Subtitle { get; set; }
    }

    public class XamCategoryChart : Control
    {
        public IEnumerable ItemsSource { get; set; }
        public CategoryChartType ChartType { get; set; }
    }

    public enum CategoryChartType { Line, Area, Column, Point, StepLine, StepArea, Spline, SplineArea, Waterfall, Auto }

    public class XamPieChart : Control
    {
        public IEnumerable ItemsSource { get; set; }
        public string LabelMemberPath { get; set; }
        public string ValueMemberPath { get; set; }
    }

    public class Legend : ContentControl
    {
    }

    public class AxisCollection : ObservableCollection<Axis>
    {
        public Axis this[string name] => this.FirstOrDefault(a => a.Name == name);
    }

    public class SeriesCollection : ObservableCollection<Series>
    {
        public Series this[string name] => this.FirstOrDefault(s => s.Name == name);
    }

    public abstract class Axis : Control
    {
        public object Title { get; set; }
        public AxisLabelSettings LabelSettings { get; set; }
    }

    public class AxisLabelSettings
    {
        public Visibility Visibility { get; set; }
    }

    public abstract class CategoryAxisBase : Axis
    {
        public IEnumerable ItemsSource { get; set; }
        public object Label { get; set; }
        public double Interval { get; set; }
    }

    public class CategoryXAxis : CategoryAxisBase
    {
    }

    public class CategoryDateTimeXAxis : CategoryAxisBase
    {
        public string DateTimeMemberPath { get; set; }
    }

    public class OrdinalTimeXAxis : CategoryAxisBase
    {
        public string DateTimeMemberPath { get; set; }
    }

    public abstract class NumericAxisBase : Axis
    {
        public bool AbbreviateLargeNumbers { get; set; }
        public TickmarkValues ActualTickmarkValues { get; set; }
    }

    public class NumericYAxis : NumericAxisBase
    {
    }

    public class TickmarkValues
    {
        public virtual IEnumerable<double> MajorValues() => Enumerable.Empty<double>();
    }

    public class OlapXAxis : Axis
    {
        public NumericYAxis YAxis { get; set; }
        public object DataSource { get; set; }
        public event EventHandler<SeriesCreatingEventArgs> SeriesCreating;
        public event EventHandler<SeriesInitializingEventArgs> SeriesInitializing;
    }

    public class SeriesCreatingEventArgs : EventArgs
    {
        public SeriesInfo SeriesInfo { get; set; }
        public Series Series { get; set; }
    }

    public class SeriesInitializingEventArgs : EventArgs
    {
    }

    public class SeriesInfo
    {
        public string Title { get; set; }
        public string Name { get; set; }
        public IEnumerable ItemsSource { get; set; }
    }

    public abstract class Series : Control
    {
        public object Title { get; set; }
        public IEnumerable ItemsSource { get; set; }
        public Brush Brush { get; set; }
        public Brush ActualBrush { get; set; }
        public Brush Outline { get; set; }
        public Brush MarkerBrush { get; set; }
        public Brush MarkerOutline { get; set; }
        public MarkerType MarkerType { get; set; }
        public double Thickness { get; set; }
        public bool ShowDefaultTooltip { get; set; }
        public Control Legend { get; set; }
    }

    public enum MarkerType { Unset, None, Automatic, Circle, Triangle, Pyramid, Square, Diamond, Pentagon, Hexagon, Tetragram, Pentagram, Hexagram }

    public abstract class CategorySeries : Series
    {
        public string ValueMemberPath { get; set; }
        public CategoryAxisBase XAxis { get; set; }
        public NumericYAxis YAxis { get; set; }
    }

    public class ColumnSeries : CategorySeries
    {
    }

    public class LineSeries : CategorySeries
    {
    }

    public class StepAreaSeries : CategorySeries
    {
    }

    public class SplineAreaSeries : CategorySeries
    {
    }

    public class ValueOverlay : Series
    {
        public Axis Axis { get; set; }
        public double Value { get; set; }
    }

    public class CrosshairLayer : Series
    {
    }

    public class FinalValueLayer : Series
    {
    }
}
