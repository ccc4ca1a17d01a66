using Northwoods.GoXam;
using System.Windows;
using System.Windows.Controls;

namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for TorsatraResourceDictionary.xaml
    /// </summary>
    public partial class TORSATRAResourceDictionary : ResourceDictionary
    {
        /// <summary>
        /// Collapse or expand the tree when the NodeTemplate's Button is pressed
        /// </summary>
        private void CollapseExpandButton_Click(object sender, RoutedEventArgs e)
        {
            // Get Button
            var aButton = (Button)sender;
            
            // Get Node
            Node aNode = Part.FindAncestor<Node>(aButton);
            // Only a button inside a node part toggles; a button outside any node does nothing.
            if (aNode != null)
            {
                // Get Node's Diagram
                var aDiagram = Part.FindAncestor<Diagram>(aButton);
                // The toggle runs inside a named transaction so GoXam records it as one undoable
                // change and lays out once on commit.
                aDiagram.StartTransaction("CollapseExpand");
                aNode.IsExpandedTree = !aNode.IsExpandedTree;
                aDiagram.CommitTransaction("CollapseExpand");
            }
        }

    }
}
