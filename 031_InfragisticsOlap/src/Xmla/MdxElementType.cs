/*
 * Kinds of MDX element, with fixed numeric values from 0 to 5.
 */
namespace Infragistics.Olap.Xmla
{
    public enum MdxElementType
    {
        Member = 0,
        MemberTree = 1,
        Calculated = 2,
        Filter = 3,
        Collection = 4,
        UserDefined = 5
    }
}
