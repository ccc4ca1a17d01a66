/*
 * Lists the four diagram kinds, each with a fixed integer value and a Description attribute that
 * holds its display text.
 */
using System.ComponentModel;

namespace CydaLin.LogicOnly.Enums
{
    public enum TorsatraDiagramType
    {
        [Description("Eng Masters Exploder")]
        EngMastersExploder = 0,
        [Description("WO Exploded Tree with transactions")]
        WOTreeWithTransactions = 1,
        [Description("FiFo Tree")]
        FiFoTree = 2,
        [Description("Where Used Tree")]
        WhereUsedTree = 3
    }
}
