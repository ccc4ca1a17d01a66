using Syncfusion.UI.Xaml.Diagram;

namespace CydaLin.PresentationLayer.ViewModels
{
    public partial class FifoSwinLaneViewModel
    {
        /// <summary>
        /// Gives a node the two ports that ConnectNodes joins by ID: "&lt;ID&gt;TargetPort" in the
        /// middle of its left side (links come in) and "&lt;ID&gt;SourcePort" in the middle of its right
        /// side (links go out), so connectors run left to right between the columns.
        /// </summary>
        private void AddPortsToNode(NodeViewModel node)
        {
            node.Ports = new PortCollection
            {
                new NodePortViewModel { ID = node.ID + "TargetPort", NodeOffsetX = 0, NodeOffsetY = 0.5 },
                new NodePortViewModel { ID = node.ID + "SourcePort", NodeOffsetX = 1, NodeOffsetY = 0.5 }
            };
        }
    }
}
