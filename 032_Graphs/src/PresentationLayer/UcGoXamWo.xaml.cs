/*
 * Hosts a GoXam diagram of a work-order tree. The sample button clears the view model, builds its
 * connection string from the shared server name and password, seeds a root node with fixed ids,
 * asks the view model to build the tree, and then binds the node collection to a new tree model.
 * The view model is created once per control and serves as MainGrid's data context.
 */
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using Graphs.BusinessLayer.ViewModels;
using Northwoods.GoXam;
using Northwoods.GoXam.Model;
using System;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;

namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcGoXamWo.xaml
    /// </summary>
    public partial class UcGoXamWo : UserControl
    {
        public GoXamDiagramViewModel diagramViewModel;
        
        public UcGoXamWo()
        {
            InitializeComponent();
            this.diagramViewModel = new GoXamDiagramViewModel();
            this.MainGrid.DataContext = this.diagramViewModel;
        }

        private void BtnAddSample_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            this.diagramViewModel.ClearTree();
            
            this.diagramViewModel.ConnectionStringSysadmSql = "Data Source=" + BMScommon.TorsatraSharedData.SqlServerName + ";Initial Catalog=DEMO700;Persist Security Info=True;User ID=SYSADM;Password=" + BMScommon.TorsatraSharedData.SysadmPassword;
            
            BmsTreeModelNodeData node = new BmsTreeModelNodeData();
            node.NodeType = NodeType.Root;
            // The root takes the next counter value as its key.
            this.diagramViewModel.TotalNodesAnalyzed += 1;
            node.Key = this.diagramViewModel.TotalNodesAnalyzed.ToString();
            node.Info.BaseId = "02006";
            node.Info.LotId = "1";
            node.Info.SubId = "0";
            node.Info.SpliId = "0";
            node.FixText();
            
            this.diagramViewModel.BuildWoTree(ref node);
            // Binding runs after the build, so the diagram model receives the filled collection.
            ConnectTreeToModel();
        }

        public void ConnectTreeToModel()
        {
            try
            {
                TreeModel<BmsTreeModelNodeData, string> tree = new TreeModel<BmsTreeModelNodeData, string>();
                tree.NodesSource = new ObservableCollection<BmsTreeModelNodeData>();
                // The model reads its nodes from the view model's AllNodesForGoXam.
                tree.NodesSource = this.diagramViewModel.AllNodesForGoXam;
                this.GoDiagram1.Model = tree;
            }
            catch (Exception e)
            {
                throw new ApplicationException("Error while ConnectTreeToModel \r\n" + e.Message);
            }
        }

        private void BtnClear_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            this.diagramViewModel.ClearTree();
        }

        private void CollapseExpandButton_Click(object sender, RoutedEventArgs e)
        {
            // Walks up from the clicked button to its owning Node; if the button is not inside a
            // node, the result is null and nothing happens.
            Node node = Part.FindAncestor<Node>((Button)sender);
            if (node != null)
            {
                // The toggle runs inside a named transaction, so the diagram treats the collapse
                // or expand as a single change.
                this.GoDiagram1.StartTransaction("CollapseExpand");
                node.IsExpandedTree = !node.IsExpandedTree;
                this.GoDiagram1.CommitTransaction("CollapseExpand");
            }
        }
    }
}
