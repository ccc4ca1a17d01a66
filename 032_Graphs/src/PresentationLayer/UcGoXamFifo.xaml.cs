using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Fifo;
using Northwoods.GoXam;
using Northwoods.GoXam.Layout;
using Northwoods.GoXam.Model;
using System;
using System.Windows;
using System.Windows.Controls;

namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcGoXamFifoControl.xaml
    /// </summary>
    public partial class UcGoXamFifo : UserControl
    {
        public UcGoXamFifo()
        {
            try
            {
                // Must run first, since GoDiagram1 and MainGrid exist only after the XAML is
                // loaded.
                InitializeComponent();

                // Initialize FifoGoXamDiagramViewModel
                myFifoGoXamDiagramViewModel = new FifoGoXamDiagramViewModel();

                // Connect dataContext
                MainGrid.DataContext = myFifoGoXamDiagramViewModel;

                // Connect Diagram
                GoDiagram1.Model = myFifoGoXamDiagramViewModel.GraphModel;
            }
            catch (Exception ex)
            {
                // The original exception is not kept as InnerException; only its message survives
                // in the new text.
                throw new ApplicationException("Error while starting UcGoXamFifo \r\n" + ex.Message);
            }
        }

        public FifoGoXamDiagramViewModel myFifoGoXamDiagramViewModel { get; set; }

        //
        // event handlers

        /// <summary>
        /// Link the control with a TorsatraFifoGraph (based on ObservableCollection<T>
        /// </summary>
        /// <param name="torsatraFifoGraph"></param>
        public void ConnectGraphToModel(TorsatraFifoGraph torsatraFifoGraph)
        {
            try
            {


                // Create GraphModel with Nodedata TorsatraGraphModelNodeData / key is int
                GraphModel<TorsatraGraphModelNodeData, int> newGraphModel = new GraphModel<TorsatraGraphModelNodeData, int>();
                // These paths must match the property names on TorsatraGraphModelNodeData, or nodes
                // get no keys and no links.
                newGraphModel.NodeKeyPath = "Key";
                newGraphModel.ToNodesPath = "ToKeys";
                // This empty collection is replaced at once by the graph's own Nodes, so later
                // changes to that live collection show in the diagram.
                newGraphModel.NodesSource = new System.Collections.ObjectModel.ObservableCollection<TorsatraGraphModelNodeData>();

                // Add Nodes
                newGraphModel.NodesSource = torsatraFifoGraph.Nodes;

                // Use GraphModel for diagram
                GoDiagram1.Model = newGraphModel;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while starting TorsatraFifoGraph \r\n" + ex.Message);
            }
        }

        private void BtnAddSample_Click(object sender, RoutedEventArgs e)
        {
            try
            {

                // The sample is built in the view model, then its model is reassigned so the
                // diagram shows it.
                myFifoGoXamDiagramViewModel.CreateTestGraph();
                GoDiagram1.Model = myFifoGoXamDiagramViewModel.GraphModel;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while adding sample \r\n" + ex.Message);
            }
        }

        private void BtnClear_Click(object sender, RoutedEventArgs e)
        {

        }

        private void BtnCreateTreeSample_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                myFifoGoXamDiagramViewModel.CreateTestTree();
                // Switching to TreeModel replaces the graph model, so nodes from the graph sample
                // are no longer shown.
                GoDiagram1.Model = myFifoGoXamDiagramViewModel.TreeModel;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while creating tree sample \r\n" + ex.Message);
            }
        }

        private void CollapseExpandButton_Click(object sender, RoutedEventArgs e)
        {
            // Collapse or expand the tree when the NodeTemplate's Button is pressed

            // Get Button
            Button aButton = (Button)sender;

            // Get Node
            Node aNode = Part.FindAncestor<Node>(aButton);
            // Same toggle as in the resource dictionary, but using this control's own diagram for
            // the transaction.
            if (aNode != null)
            {
                this.GoDiagram1.StartTransaction("CollapseExpand");
                aNode.IsExpandedTree = !aNode.IsExpandedTree;
                this.GoDiagram1.CommitTransaction("CollapseExpand");
            }
        }
    }
}
