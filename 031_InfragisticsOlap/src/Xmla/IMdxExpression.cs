/*
 * Base contract: the MDX expression text and a call that rebuilds it.
 */
namespace Infragistics.Olap.Xmla
{
    public interface IMdxExpression
    {
        string MdxExpression { get; }

        void RebuildExpression();
    }
}
