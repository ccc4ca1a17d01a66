/*
 * Lets the user build a work-order tree diagram from the database and view it in a diagram and two
 * record grids, with options for node size, operations and requirements. The build button fills in
 * the view model's root node and runs a generic diagram builder on it. It then turns that node
 * tree into the graph model the diagram uses and records the node count. Changing the work order
 * text or either show option empties both graph models and the root's children, so the view is
 * rebuilt only on demand.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Northwoods.GoXam;
using Northwoods.GoXam.Model;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using System.Xml.Serialization;
using Graphs.DataLayer;
using Infragistics.Windows.DataPresenter;
using Graphs.BusinessLayer.Builders;
using Graphs.BusinessLayer.ViewModels;
using CydaLin.LogicOnly.DiagramBuilders;
using NodeType = CydaLin.LogicOnly.Enums.NodeType;

namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcGoXamGeneric.xaml
    /// </summary>
    public partial class UcGoXamGeneric : UserControl
    {
        // The XAML names the view model in its resources, which gives no field: it is read from there.
        private GenericViewModel viewModel => (GenericViewModel)FindResource("viewModel");

        public UcGoXamGeneric()
        {
            InitializeComponent();
        }



        private void TbWO_TextChanged(object sender, TextChangedEventArgs e)
        {
            // A change can arrive while the XAML is still loading, before the named diagram field
            // is set. Once the field is set, any edit to the work order drops the current tree.
            if (GoDiagram1 != null)
            {
                ClearModel();
            }


        }

        private void ChkSmallTempalte_Click(object sender, RoutedEventArgs e)
        {
            // An indeterminate check box counts as checked here, giving the small template.
            if (ChkSmallTempalte.IsChecked ?? true)
            {
                // Clearing the per-category template dictionary first leaves the single
                // NodeTemplate below as the one the diagram uses.
                GoDiagram1.NodeTemplateDictionary.Clear();
                var gdtDataTemplateNode = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                GoDiagram1.NodeTemplate = gdtDataTemplateNode;
            }
            else
            {
                GoDiagram1.NodeTemplateDictionary.Clear();
                var gdtDataTemplateNode = (DataTemplate)FindResource("NodeTemplateGoXam");
                GoDiagram1.NodeTemplate = gdtDataTemplateNode;
            }

        }

        private void ChkShowOperations_Click(object sender, RoutedEventArgs e)
        {
            if (GoDiagram1 != null)
            {
                ClearModel();
            }
        }
        private void ChkShowRequerements_Click(object sender, RoutedEventArgs e)
        {
            if (GoDiagram1 != null)
            {
                ClearModel();
            }
        }

        /// <summary>
        /// Assigns fresh, empty graph models rather than clearing the old ones, and removes the
        /// root node's children so the next build starts from a bare root.
        /// </summary>
        private void ClearModel()
        {
            viewModel.graphModel = new GraphModel<BmsGraphModelNodeData, int>();
            viewModel.graphModelBms = new GraphModel<BmsGenericNode, int>();
            viewModel.bmsGenericNode.Children.Clear();
        }

        /// <summary>
        /// Puts a one-node, modifiable model straight onto the diagram, with root key 0 and IDs
        /// from the text boxes, without going through the view model.
        /// </summary>
        private void InitialTest()
        {
            ComboTreeAngle.SelectedIndex = 2;

            var bmsRootNode = new BmsGenericNode
            {
                Key = 0,
                NodeType = NodeType.Root,
                WORKORDER_TYPE = "W",
                WORKORDER_BASE_ID = tbWO.Text,
                WORKORDER_LOT_ID = tbLotId.Text,
                WORKORDER_SUB_ID = "0",
                WORKORDER_SPLIT_ID = "0"
            };

            var gm = new GraphModel<BmsGenericNode, int> { Modifiable = true };
            gm.AddNode(bmsRootNode);

            GoDiagram1.Model = gm;
        }



        private void BtnBuildDiagram_Click(object sender, RoutedEventArgs e)
        {
            ComboTreeAngle.SelectedIndex = 0;

            // The base and lot IDs are not set here, so the build uses whatever the view model's
            // root node already holds.
            viewModel.bmsGenericNode.WORKORDER_TYPE = "W";
            viewModel.bmsGenericNode.Key = 1;
            viewModel.bmsGenericNode.NodeType = NodeType.Root;


            viewModel.bmsGenericNode.WORKORDER_TYPE = "W";

            viewModel.bmsGenericNode.WORKORDER_SUB_ID = "0";
            viewModel.bmsGenericNode.WORKORDER_SPLIT_ID = "0";

            var builderGenericTree = new GenericDiagramBuilder
            {
                ConnectionStringSysadmSql = "Data Source=" + BMScommon.TorsatraSharedData.SqlServerName + ";Initial Catalog=DEMO904;Persist Security Info=True;User ID=SYSADM;Password=" + BMScommon.TorsatraSharedData.SysadmPassword,
                DiagramType = BmsDiagramType.WOTreeWithTransactions
            };

            // A null check state counts as checked, so operations are shown unless the box is
            // clearly unchecked.
            if (ChkShowOperations.IsChecked ?? true)
            {
                builderGenericTree.ShowOperations = true;
            }
            else
            {
                builderGenericTree.ShowOperations = false;
            }


            if (ChkShowRequerements.IsChecked ?? true)
            {
                builderGenericTree.ShowRequirements = true;
            }
            else
            {
                builderGenericTree.ShowRequirements = false;
            }

            // Must run before the converter, which reads the tree hanging from this same root
            // node.
            builderGenericTree.Step_0_InitializeDiagramBuilder(viewModel.bmsGenericNode, false, true);

            BmsGenericNodeConverterToGoXamDiagram bmsGenericNodeConverterToGoXamDiagram = new BmsGenericNodeConverterToGoXamDiagram();

            viewModel.graphModel = bmsGenericNodeConverterToGoXamDiagram.CreateGoXamGraphModelFromParentBmsGenericNode(viewModel.bmsGenericNode);


            // The builder's last added node id is used as the node total.
            viewModel.totalNumberOfNodes = builderGenericTree.LastNodeIdAdded;

              // Expands every record so the whole tree is visible after the build.
              XamTreeGrid1.Records.ExpandAll(true);
              XamDataGrid1.Records.ExpandAll(true);

        }

        private void BtnClearDiagram_Click(object sender, RoutedEventArgs e)
        {

            ClearModel();

        }
    }

}
