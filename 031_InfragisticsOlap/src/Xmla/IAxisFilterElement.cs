/*
 * Contract for an axis filter element: collection elements are added as filter parts and are read
 * back through two read-only views.
 */
using System.Collections.ObjectModel;

namespace Infragistics.Olap.Xmla
{
    public interface IAxisFilterElement : IMdxElement, IMdxExpression
    {
        void AddFilterPart(IMdxCollectionElement filterCollection, bool addToSingleCollection);
        ReadOnlyCollection<IMdxElement> FilterCollection { get; }
        ReadOnlyCollection<IMdxElement> SingleFilterElements { get; }
    }

}
