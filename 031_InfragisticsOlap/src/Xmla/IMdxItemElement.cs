/*
 * MDX element that also exposes the expression of its source item.
 */
namespace Infragistics.Olap.Xmla
{
    public interface IMdxItemElement : IMdxElement, IMdxExpression
    {
        string SourceItemExpression { get; }
    }
}
