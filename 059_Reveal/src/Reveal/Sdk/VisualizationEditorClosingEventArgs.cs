/*
 * Cancellable event data with the visualization and a new-visualization flag, plus
 * ResetVisualization, which handlers can set and which starts false.
 */
namespace Reveal.Sdk
{
    using System.ComponentModel;
    using Reveal.Sdk.Data;

    public class VisualizationEditorClosingEventArgs : CancelEventArgs
    {
        internal VisualizationEditorClosingEventArgs(RVVisualization visualization, bool isNewVisualization)
        {
            this.Visualization = visualization;
            this.IsNewVisualization = isNewVisualization;
        }

        public RVVisualization Visualization { get; private set; }

        public bool IsNewVisualization { get; private set; }

        public bool ResetVisualization { get; set; }
    }
}
