using Infragistics.Reveal.Controls;
using Infragistics.Reveal.DataAdapters;


namespace Infragistics.Reveal.DataAdapters
{
    /// <summary>
    /// An event handler that allows a fake ticker to populate stock positions.
    /// </summary>
    /// <param name="stockSymbol">Stock ticker symbol.</param>
    /// <returns>A stock position.</returns>
    [DontObfuscate]
    [Wf.Widget]
    [Xam.Widget]
    public delegate StockPosition PopulateStockPositionEventHandler(string stockSymbol);
}
