/*
 * Builds a backward work-order tree for the work order and lot typed by the user and shows it in a
 * diagram. Unlike the generic view, it puts the builder's own graph model directly on the diagram
 * rather than going through a view model. Node size can be switched between two templates. Each
 * node's button collapses or expands its subtree, and clearing assigns an empty model.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Northwoods.GoXam;
using Northwoods.GoXam.Model;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Builders;
using Graphs.BusinessLayer.Enums;
using System.Xml.Serialization;


namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcGoXamWo2.xaml
    /// </summary>
    public partial class UcGoXamWo2 : UserControl
    {

        public UcGoXamWo2()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Shows only a root node, keyed 0 and built from the text boxes, on a modifiable model
        /// without querying anything.
        /// </summary>
        private void InitialTest()
        {
            ComboTreeAngle.SelectedIndex = 2;

            var therootNode = new BmsGraphModelNodeData
            {
                Key = 0,
                NodeType = NodeType.Root,
                WORKORDER_TYPE = "W",
                WORKORDER_BASE_ID = tbWO.Text,
                WORKORDER_LOT_ID = tbLotId.Text,
                WORKORDER_SUB_ID = "0",
                WORKORDER_SPLIT_ID = "0"
            };

            var gm = new GraphModel<BmsGraphModelNodeData, int> { Modifiable = true };
            gm.AddNode(therootNode);

            GoDiagram1.Model = gm;
        }


        private void ChkSmallTempalte_Click(object sender, RoutedEventArgs e)
        {
            // A null check state selects the small template, the same as checked.
            if (ChkSmallTempalte.IsChecked ?? true)
            {
                var gdtDataTemplateNode = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                GoDiagram1.NodeTemplate = gdtDataTemplateNode;
            }
            else
            {
                var gdtDataTemplateNode = (DataTemplate)FindResource("NodeTemplateGoXam");
                GoDiagram1.NodeTemplate = gdtDataTemplateNode;
            }
        }
        /// <summary>
        /// The button sits inside a node's template, so its node is found by walking up from the
        /// button; clicks from outside any node do nothing.
        /// </summary>
        private void CollapseExpandButton_Click(object sender, RoutedEventArgs e)
        {
            var node = Part.FindAncestor<Node>((Button)sender);
            if (node != null)
            {
                // The toggle happens inside a named transaction, so the diagram records it as one
                // change.
                GoDiagram1.StartTransaction("CollapseExpand");
                node.IsExpandedTree = !node.IsExpandedTree;
                GoDiagram1.CommitTransaction("CollapseExpand");
            }
        }


        private void BtnClearDiagram_Click(object sender, RoutedEventArgs e)
        {
            // Assigning a new empty model clears the diagram without touching the old model.
            GraphModel<BmsGraphModelNodeData, int> gm = new GraphModel<BmsGraphModelNodeData, int>();

            GoDiagram1.Model = gm;
        }



        private void BtnBuildDiagram_Click(object sender, RoutedEventArgs e)
        {

            ComboTreeAngle.SelectedIndex = 2;

            // The root's base and lot IDs come from the text boxes at the moment of the click. Sub
            // and split IDs are fixed at "0".
            var bmsRootNode = new BmsGraphModelNodeData
            {
                Key = 0,
                NodeType = NodeType.Root,
                WORKORDER_TYPE = "W",
                WORKORDER_BASE_ID = tbWO.Text,
                WORKORDER_LOT_ID = tbLotId.Text,
                WORKORDER_SUB_ID = "0",
                WORKORDER_SPLIT_ID = "0"
            };

            var builderWoBacwards = new BackwardWoTreeBuilder();
            builderWoBacwards.ConnectionStringSysadmSql = "Data Source=" + BMScommon.TorsatraSharedData.SqlServerName + ";Initial Catalog=VMFG700;Persist Security Info=True;User ID=SYSADM;Password=" + BMScommon.TorsatraSharedData.SysadmPassword;
            builderWoBacwards.ConnectionStringSysadmSql = "Data Source=" + BMScommon.TorsatraSharedData.SqlServerName + ";Initial Catalog=DEMO904;Persist Security Info=True;User ID=SYSADM;Password=" + BMScommon.TorsatraSharedData.SysadmPassword;

            if (ChkShowOperations.IsChecked ?? true)
            {
                builderWoBacwards.ShowOperations = true;
            }
            else
            {
                builderWoBacwards.ShowOperations = false;
            }
            // The builder fills its own graph model from the root node, and that model is read
            // only after this call returns.
            builderWoBacwards.Setep_0_MainBuilderController(bmsRootNode);
            GoDiagram1.Model = builderWoBacwards.MyGraphModel;
            // The total shown is the builder's last added node id.
            tbTotalNodesAnalyzed.Text = builderWoBacwards.LastNodeIdAdded.ToString();

        }

    }
}
