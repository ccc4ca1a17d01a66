/*
 * Selects which kind of diagram to build; Undefined is the zero default.
 */
namespace Graphs.BusinessLayer.Enums
{
    public enum TorsatraDiagramType
    {
        Undefined=0,
        WOTreeWithTransactions = 1,
        FiFoTree = 2,
        WhereUsedTree = 3
    }
}
