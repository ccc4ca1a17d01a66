/*
 * Cancellable event data for one visualization; ErrorMessage is settable and the constructor
 * leaves it null.
 */
namespace Reveal.Sdk
{
    using System.ComponentModel;
    using Reveal.Sdk.Data;

    public class VisualizationDataLoadingEventArgs : CancelEventArgs
    {
        internal VisualizationDataLoadingEventArgs(RVVisualization visualization)
        {
            this.Visualization = visualization;
        }

        public RVVisualization Visualization { get; private set; }

        public string ErrorMessage { get; set; }
    }
}
