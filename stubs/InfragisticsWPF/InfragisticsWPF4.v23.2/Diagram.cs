// Compile-only stand-in for the outside WPF diagram control (XamDiagram, its connections and the tree layout,
// in the namespace the callers name: Infragistics.Controls.Charts): the members 009's and 032's XAML and
// code set or call. WPF does not run under Mono.
using System.Collections;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Charts
{
    public class XamDiagram : Control
    {
        public IEnumerable ItemsSource { get; set; }
        public ObservableCollection<ConnectionDefinition> ConnectionDefinitions { get; } = new ObservableCollection<ConnectionDefinition>();
        public TreeDiagramLayout Layout { get; set; }
        public void RefreshLayout() { }
    }

    public class ConnectionDefinition : DependencyObject
    {
        public Style ConnectionStyle { get; set; }
    }

    public enum TreeDiagramLayoutNodeFlowDirection { TopToBottom, BottomToTop, LeftToRight }

    public class TreeDiagramLayout
    {
    }
}
