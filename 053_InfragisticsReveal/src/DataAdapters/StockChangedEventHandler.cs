using Infragistics.Reveal.Controls;
using Infragistics.Reveal.DataAdapters;

namespace Infragistics.Reveal.DataAdapters
{
    /// <summary>
    /// An event handler that allows a fake price ticker to be updated with stock changes.
    /// </summary>
    /// <param name="sender">Event source.</param>
    /// <param name="args">Event arguments.</param>
    [DontObfuscate]
    [Wf.Widget]
    [Xam.Widget]
    public delegate void StockChangedEventHandler(object sender, StockChangedEventArgs args);
}
