using Infragistics.Reveal.Controls;
using Infragistics.Reveal.DataAdapters;


namespace Infragistics.Reveal.DataAdapters
{
	/// <summary>
	/// An event handler that allows a fake ticker to populate stock prices.
	/// </summary>
	/// <param name="stockSymbol">Stock ticker symbol.</param>
	/// <returns>A list of tickers.</returns>
    [DontObfuscate]
    [Wf.Widget]
    [Xam.Widget]
    public delegate StockPriceHistory PopulateStockPricesEventHandler(string stockSymbol);
}
