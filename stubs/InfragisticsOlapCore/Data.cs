// Stand-in for the OLAP core data model (Infragistics.Olap.Core.Data): the members part 030 calls.
namespace Infragistics.Olap.Core.Data
{
    public interface ICoreOlapElement
    {
        string UniqueName { get; set; }
    }

    public class Measure
    {
    }

    public enum MetadataTreeItemType
    {
    }

    public interface IPositionItem<TKey, TSortKey>
    {
        TKey Key { get; }
        string Caption { get; }
        TSortKey SortKey { get; }
    }

    public interface IHierarchicalPositionItem<TKey, TSortKey> : IPositionItem<TKey, TSortKey>
    {
        TKey ParentKey { get; }
        TKey HierarchyKey { get; }
        TKey HierarchyLevelKey { get; }
        int Depth { get; }
        bool IsExpandable { get; }
    }

    public interface IPosition<TKey, TSortKey>
    {
        IPositionItem<TKey, TSortKey> this[int index] { get; }
    }
}
