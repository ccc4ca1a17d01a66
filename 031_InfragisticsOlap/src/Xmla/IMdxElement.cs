/*
 * Contract for an MDX expression that also reports its element kind.
 */
namespace Infragistics.Olap.Xmla
{
    public interface IMdxElement : IMdxExpression
    {
        MdxElementType ElementType { get; }
    }
}
