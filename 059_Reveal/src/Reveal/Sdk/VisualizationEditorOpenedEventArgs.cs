/*
 * Event data with the visualization and whether it is new; both have private setters and are
 * assigned only in the constructor.
 */
namespace Reveal.Sdk
{
    using System;
    using Reveal.Sdk.Data;

    public class VisualizationEditorOpenedEventArgs : EventArgs
    {
        internal VisualizationEditorOpenedEventArgs(RVVisualization visualization, bool isNewVisualization)
        {
            this.Visualization = visualization;
            this.IsNewVisualization = isNewVisualization;
        }

        public RVVisualization Visualization { get; private set; }

        public bool IsNewVisualization { get; private set; }
    }
}
