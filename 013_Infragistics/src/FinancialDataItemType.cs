namespace Infragistics
{
	/// <summary>
	/// Determines the features, aesthetics, and rendering behaviors of a data item.
	/// </summary>
	public enum FinancialDataItemType
	{
		/// <summary>
		/// Data items are represented by a series of price ranges displayed at fixed time intervals. Each data item includes open, high, low, and closing values. The image formed resembles a vertical bar chart. High and low values are represented by vertical lines, while open and close values are represented by horizontal tick marks. This series type is useful for financial applications.
		/// </summary>
		Ohlc,
		
		/// <summary>
		/// Data items are represented by a series of price ranges displayed at fixed time intervals. Each data item includes open, high, low, and closing values. The image formed resembles a vertical bar chart when the current price is the same as the opening value, or a series of boxes resembling candles on candlesticks when the opening and closing values are different. This is the most commonly-used of the financial series types.
		/// </summary>
		Candlestick
	}
}
