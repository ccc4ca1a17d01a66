using System.ComponentModel;

namespace BravoBex.Settings_Bdi
{
    /// <summary>
    /// Screens of the inventory app whose grids the extended queries add columns to.
    /// </summary>
    public enum AppModule
    {
        [Description("Inventory")]
        Inventory,
        [Description("Backdated Inventory")]
        BDI,
        [Description("Analytics")]
        Analytics,
        [Description("WIP")]
        WIP,
        [Description("WIP Details")]
        WipDetails,
        [Description("Trace Tree")]
        TRACE_TREE,
        [Description("Backward Tree")]
        BackwardTree
    }
}
