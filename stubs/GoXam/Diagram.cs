// Compile-only stand-in for the outside WPF diagram library Northwoods GoXam (Northwoods.GoXam: Diagram, parts,
// nodes, links and their attached properties, template dictionary): the members 009's and 032's XAML and code
// set or call. WPF does not run under Mono, so nothing here draws.
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using Northwoods.GoXam.Layout;
using Northwoods.GoXam.Model;

[assembly: XmlnsDefinition("http://schemas.nwoods.com/GoXam", "Northwoods.GoXam")]
[assembly: XmlnsDefinition("http://schemas.nwoods.com/GoXam", "Northwoods.GoXam.Layout")]

namespace Northwoods.GoXam
{
    public class Diagram : Control
    {
        public IDiagramModel Model { get; set; }
        public DataTemplate NodeTemplate { get; set; }
        public DataTemplateDictionary NodeTemplateDictionary { get; set; } = new DataTemplateDictionary();
        public DataTemplate LinkTemplate { get; set; }
        public IDiagramLayout Layout { get; set; }
        public bool GridVisible { get; set; }
        public IEnumerable<Node> Nodes => new List<Node>();
        public void StartTransaction(string name) { }
        public void CommitTransaction(string name) { }
        // A licence registration: takes the key and changes nothing.
        public static string LicenseKeyForDLL(string key) => null;
    }

    public class DataTemplateDictionary : Dictionary<string, DataTemplate>
    {
    }

    public class Part : ContentControl
    {
        public object Data { get; set; }
        public static bool GetSelectionAdorned(DependencyObject element) => false;
        public static void SetSelectionAdorned(DependencyObject element, bool value) { }
        public static T FindAncestor<T>(DependencyObject element) where T : DependencyObject => null;
    }

    public class Node : Part
    {
        public bool IsExpandedTree { get; set; }
        public static Point GetLocation(DependencyObject element) => default;
        public static void SetLocation(DependencyObject element, Point value) { }
    }

    public class Link : Part
    {
        public static Route GetRoute(DependencyObject element) => null;
        public static void SetRoute(DependencyObject element, Route value) { }
    }

    public class Route : DependencyObject
    {
        public LinkRouting Routing { get; set; }
    }

    public enum LinkRouting { Normal, Orthogonal }

    public class LinkPanel : Panel
    {
        public static string GetToArrow(DependencyObject element) => null;
        public static void SetToArrow(DependencyObject element, string value) { }
    }

    public class LinkShape : System.Windows.Shapes.Shape
    {
        protected override System.Windows.Media.Geometry DefiningGeometry => System.Windows.Media.Geometry.Empty;
    }
}

namespace Northwoods.GoXam.Layout
{
    public interface IDiagramLayout
    {
    }

    public class TreeLayout : IDiagramLayout
    {
    }

    public class TreeVertex
    {
        public Node Node { get; set; }
    }
}
