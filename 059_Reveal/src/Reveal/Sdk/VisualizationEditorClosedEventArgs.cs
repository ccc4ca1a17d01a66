/*
 * Event data with the visualization, whether it is new, and a cancel flag, all read-only outside
 * the class.
 */
namespace Reveal.Sdk
{
    using System;
    using Reveal.Sdk.Data;

    public class VisualizationEditorClosedEventArgs : EventArgs
    {
        internal VisualizationEditorClosedEventArgs(RVVisualization visualization, bool isNewVisualization, bool changesApplied)
        {
            this.Visualization = visualization;
            this.IsNewVisualization = isNewVisualization;
            // Stored inverted: changesApplied false gives IsCancelled true, and changesApplied
            // true gives false.
            this.IsCancelled = !changesApplied;
        }

        public RVVisualization Visualization { get; private set; }

        public bool IsNewVisualization { get; private set; }

        public bool IsCancelled { get; private set; }
    }
}
