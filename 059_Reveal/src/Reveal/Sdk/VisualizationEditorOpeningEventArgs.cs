/*
 * Cancellable event data holding a visualization and a new-visualization flag, with Cancel
 * inherited from CancelEventArgs.
 */
namespace Reveal.Sdk
{
    using System.ComponentModel;
    using Reveal.Sdk.Data;

    public class VisualizationEditorOpeningEventArgs : CancelEventArgs
    {
        internal VisualizationEditorOpeningEventArgs(RVVisualization visualization, bool isNewVisualization)
        {
            this.Visualization = visualization;
            this.IsNewVisualization = isNewVisualization;
        }

        public RVVisualization Visualization { get; private set; }

        public bool IsNewVisualization { get; private set; }
    }
}
