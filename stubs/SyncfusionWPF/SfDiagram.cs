// Compile-only stand-in for the outside WPF diagram library Syncfusion SfDiagram (Syncfusion.UI.Xaml.Diagram and
// its Theming, Stencil and Controls namespaces: SfDiagram, the diagram view model, nodes, connectors, selector,
// zoom commands, view-port events, theme, stencil, ruler): the members 009's XAML and code set or call. WPF does
// not run under Mono, so nothing here draws.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using Syncfusion.UI.Xaml.Diagram.Controls;
using Syncfusion.UI.Xaml.Diagram.Theming;

[assembly: XmlnsDefinition("http://schemas.syncfusion.com/wpf", "Syncfusion.UI.Xaml.Diagram")]
[assembly: XmlnsDefinition("http://schemas.syncfusion.com/wpf", "Syncfusion.UI.Xaml.Diagram.Stencil")]

namespace Syncfusion.UI.Xaml.Diagram
{
    public class DiagramViewModel : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;
        public DiagramTheme Theme { get; set; }
        public object Nodes { get; set; }
        public object Connectors { get; set; }
        public object Groups { get; set; }
        public object Swimlanes { get; set; }
        public object SelectedItems { get; set; }
        public Ruler HorizontalRuler { get; set; }
        public Ruler VerticalRuler { get; set; }
        public LayoutManager LayoutManager { get; set; }
        public ConnectorType DefaultConnectorType { get; set; }
        public GraphConstraints Constraints { get; set; }
        protected void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
    }

    public class SfDiagram : Control
    {
        public DiagramTheme Theme { get; set; }
        public object Nodes { get; set; }
        public object Connectors { get; set; }
        public object Swimlanes { get; set; }
        public object SelectedItems { get; set; }
        public Ruler HorizontalRuler { get; set; }
        public Ruler VerticalRuler { get; set; }
        public SnapSettings SnapSettings { get; set; } = new SnapSettings();
        public ConnectorType DefaultConnectorType { get; set; }
        public LayoutManager LayoutManager { get; set; }
        public object Info { get; set; }
    }

    public class NodeViewModel
    {
        public object ID { get; set; }
        public object Key { get; set; }
        public double OffsetX { get; set; }
        public double OffsetY { get; set; }
        public double UnitHeight { get; set; }
        public double UnitWidth { get; set; }
        public object Shape { get; set; }
        public object Content { get; set; }
        public DataTemplate ContentTemplate { get; set; }
        public object Annotations { get; set; }
        public StyleId ThemeStyleId { get; set; }
        public object Ports { get; set; }
    }

    public class NodePortViewModel
    {
        public object ID { get; set; }
        public double NodeOffsetX { get; set; }
        public double NodeOffsetY { get; set; }
    }

    public class PortCollection : ObservableCollection<NodePortViewModel>
    {
    }

    public class ConnectorViewModel : DependencyObject
    {
        public object SourcePortID { get; set; }
        public object TargetPortID { get; set; }
    }

    public class NodeCollection : ObservableCollection<NodeViewModel>
    {
    }

    public class ConnectorCollection : ObservableCollection<ConnectorViewModel>
    {
    }

    public class GroupCollection : ObservableCollection<object>
    {
    }

    public class AnnotationCollection : ObservableCollection<AnnotationEditorViewModel>
    {
    }

    public class AnnotationEditorViewModel
    {
        public object Content { get; set; }
    }

    public class SelectorViewModel
    {
        public SelectorConstraints SelectorConstraints { get; set; }
    }

    [Flags]
    public enum SelectorConstraints { None = 0, Default = 1 }

    public class SnapSettings
    {
        public SnapToObject SnapToObject { get; set; }
    }

    public enum SnapToObject { None, All }

    public enum ConnectorType { Line, Orthogonal }

    [Flags]
    public enum GraphConstraints { None = 0, HorizontalSwimlane = 1 }

    public enum StyleId { DataFlowBoxIn, DataFlowBoxOut }

    public class LayoutManager
    {
    }

    public interface IGraphInfo
    {
        IGraphCommands Commands { get; }
        event ViewPortChangedEventHandler ViewPortChangedEvent;
        void BringIntoCenter(Rect bounds);
    }

    public interface IGraphCommands
    {
        ICommand FitToPage { get; }
        ICommand Zoom { get; }
    }

    public enum ZoomCommand { ZoomIn, ZoomOut }

    public class ZoomPositionParameter
    {
        public ZoomCommand ZoomCommand { get; set; }
        public double ZoomFactor { get; set; }
    }

    public delegate void ViewPortChangedEventHandler(object sender, ChangeEventArgs<object, ScrollChanged> args);

    public class DiagramEventArgs : EventArgs
    {
        public object Item { get; set; }
    }

    public class ChangeEventArgs<TItem, TValue> : DiagramEventArgs
    {
        public TValue NewValue { get; set; }
        public TValue OldValue { get; set; }
    }

    public class ScrollChanged
    {
        public Rect ContentBounds { get; set; }
    }
}

namespace Syncfusion.UI.Xaml.Diagram.Theming
{
    public class DiagramTheme
    {
    }

    public class LinearTheme : DiagramTheme
    {
    }
}

namespace Syncfusion.UI.Xaml.Diagram.Stencil
{
    public class Stencil : Control
    {
    }
}

namespace Syncfusion.UI.Xaml.Diagram.Controls
{
    public class Ruler : Control
    {
    }
}
