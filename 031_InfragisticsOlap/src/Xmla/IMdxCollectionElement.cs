/*
 * Contract for an MDX element that holds other elements, added one at a time and read through a
 * read-only view.
 */
using System.Collections.ObjectModel;

namespace Infragistics.Olap.Xmla
{
    public interface IMdxCollectionElement : IMdxElement, IMdxExpression
    {
        void AddElement(IMdxElement mdxElement);
        ReadOnlyCollection<IMdxElement> CollectionElements { get; }
    }

}
