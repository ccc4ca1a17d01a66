/*
 * Lays out a hierarchy of generic nodes as a horizontal-swimlane diagram and keeps a counter for
 * where the next node goes vertically. The constructor prepares empty node, connector and group
 * collections, an unconnected root with key 0, fallback shared data, and two content templates
 * loaded from an application resource dictionary. PopulateDiagramFromTorsatraGenericNode walks the
 * tree depth-first, adds each node with an X column chosen by its type, connects each non-root
 * parent to its child, and also connects each node to the keys in its ToKeys. Connectors address
 * ports by node key plus a "SourcePort" or "TargetPort" suffix. InitializeAfewNodes builds a small
 * fixed demo through a second overload that styles nodes by direction text.
 */
using System;
using System.Linq;
using System.Windows;
using CydaLin.LogicOnly.Common;
using Syncfusion.UI.Xaml.Diagram;
using Syncfusion.UI.Xaml.Diagram.Theming;
using CydaLin.LogicOnly.DiagramBuilders;
using System.Text.Json;
using System.Windows.Resources;
using CydaLin.LogicOnly.Enums;
using Syncfusion.UI.Xaml.Diagram.Controls;
using BMScommon;


namespace CydaLin.PresentationLayer.ViewModels
{
    public partial class FifoSwinLaneViewModel : DiagramViewModel
    {
        // External variables
        public int lastYvalue;      // Backup for last Node creation position
        /// <summary>
        /// Resolves the library's built-in shapes; node Shape is read from its "Rectangle" entry.
        /// </summary>
        ResourceDictionary resourceDictionary = new ResourceDictionary { Source = new Uri("/Syncfusion.SfDiagram.Wpf;component/Resources/BasicShapes.xaml", UriKind.RelativeOrAbsolute) };
        /// <summary>
        /// Holds the application's node templates; the constructor reads the transaction and part
        /// templates from it.
        /// </summary>
        ResourceDictionary SyncResourceDictionary = new ResourceDictionary { Source = new Uri("/CydaLin;component/PresentationLayer/Resources/SyncResourceDictionary.xaml", UriKind.RelativeOrAbsolute) };
        private TorsatraGenericNode rootNode;
        public GenericDiagramBuilder myGenericDiagramBuilder;
        public AddOnSharedData oAddOnSharedData;
        public string ConnectionStringSysadmSql;
        /// <summary>
        /// With a height of 110 and the vertical step of 120 used when placing nodes, stacked nodes
        /// are separated by a 10-unit gap.
        /// </summary>
        public int defaultNodeHeigth = 110;
        public int defaultNodeWidht = 300;
        public Style styleNodeIn;
        public Style styleNodeOut;
        public Style styleNodeComment;
        public Style connectorLineStyle;
        private DataTemplate ContentTemplateTransaction;
        private DataTemplate NodeTemplatePart;

        // Constructor
        public FifoSwinLaneViewModel()
        {
            this.myGenericDiagramBuilder = new GenericDiagramBuilder();
            if (this.ConnectionStringSysadmSql != null)
            {
                this.myGenericDiagramBuilder.ConnectionStringSysadmSql = this.ConnectionStringSysadmSql;        
            }
            this.Theme = new LinearTheme();
            this.Nodes = new NodeCollection();
            this.Connectors = new ConnectorCollection();
            this.Groups = new GroupCollection();
            this.DefaultConnectorType = ConnectorType.Orthogonal; 
            // Sets horizontal swimlane behaviour for the graph; node columns are then placed by
            // fixed OffsetX values.
            this.Constraints = GraphConstraints.HorizontalSwimlane;
            this.SelectedItems = new SelectorViewModel();
            // Key 0 marks the root. It is never drawn, and PopulateDiagramFromTorsatraGenericNode
            // draws no connectors from it.
            this.RootNode = new TorsatraGenericNode { NodeType = NodeType.Root, Category = "Root", Key = 0 };
            if (this.oAddOnSharedData == null)
            {
                this.oAddOnSharedData = new AddOnSharedData
                {
                    SqlServerName = "sqlserver.example",
                    SqlDatabasesArray = new string[] { "DEMO908SP2", "VBX712W7B", "VMFG4", "JUST_TEST" },
                    SysadmPassword = "<password>",

                    CurrentUser = "SYSADM"
                };
            }

            // The "as" casts give null when an entry is not a DataTemplate, and nodes using that
            // template then get no content template.
            ContentTemplateTransaction = SyncResourceDictionary["NodeTemplateTransaction"] as DataTemplate;
            NodeTemplatePart = SyncResourceDictionary["NodeTemplatePart"] as DataTemplate;

        }

        private string msg;
        public string Msg
        {
            get
            {
                return msg;
            }
            set
            {
                msg = value;
                OnPropertyChanged("Msg");
            }
        }

        private int totalNodes;

        public int TotalNodes
        {
            get { return totalNodes; }
            set
            {
                totalNodes = value;
                OnPropertyChanged("TotalNodes");
            }
        }

        public TorsatraGenericNode RootNode
        {
            get { return rootNode; }
            set
            {
                rootNode = value;
                OnPropertyChanged("RootNode");
            }
        }

   

 
        /// <summary>
        /// The walk is pre-order: a child is added before its own children. The first child of each
        /// parent is not stepped down, so it shares the Y of the node placed just before it. For
        /// example, root children A and B with A having child C gives A at y, C at y (a different
        /// column if its type differs), and B at y+120.
        /// </summary>
        public void PopulateDiagramFromTorsatraGenericNode(TorsatraGenericNode oNode)
        {
            foreach (TorsatraGenericNode oChildNode in oNode.Children)
            {
                // Children are compared by Key, so a later child with the same key as the first
                // one is also placed without a step. FirstOrDefault is never null here, because
                // the loop only runs when there are children.
                if (oNode.Children.FirstOrDefault().Key != oChildNode.Key)
                {
                    this.lastYvalue += 120;
                }
                this.AddFifoNodeToDiagram(oChildNode);
                // Key 0 marks the root, which is never drawn, so only real parents get a connector
                // to their child.
                if (oNode.Key != 0)
                {
                    this.ConnectNodes(oNode.Key.ToString(), oChildNode.Key.ToString());
                }
                this.PopulateDiagramFromTorsatraGenericNode(oChildNode);
            }
        }

        /// <summary>
        /// Each key in ToKeys becomes a connector from this node to that key's target port. Nothing
        /// checks whether a node with that key has been added.
        /// </summary>
        public void ConnectNodeToAlreadyExistingOnes(TorsatraGenericNode oNode)
        {
            foreach (int childKey in oNode.ToKeys)
            {
                this.ConnectNodes(oNode.Key.ToString(), childKey.ToString());
            }
        }

        /// <summary>
        /// A NodeType other than Part, InTransaction or OutTransaction leaves OffsetX at its
        /// default and sets no content template.
        /// </summary>
        private void AddFifoNodeToDiagram(TorsatraGenericNode oNode)
        {
            // position of the node on the canvas
            NodeViewModel node = new NodeViewModel();

            node.ID = oNode.Key.ToString();
            node.OffsetY = this.lastYvalue;
            node.UnitHeight = this.defaultNodeHeigth;
            node.UnitWidth = this.defaultNodeWidht;
            node.Shape = resourceDictionary["Rectangle"];                   // Finding Rectangle among resource dictionary
            // The domain node itself becomes the content, so the chosen template renders its data.
            node.Content = oNode;
            AddPortsToNode(node);

            switch (oNode.NodeType)
            {
                case NodeType.Part:
                    node.OffsetX = 100;
                    node.ContentTemplate = this.NodeTemplatePart;
                    break;
                case NodeType.InTransaction:
                    node.OffsetX = 500;
                    node.ContentTemplate = ContentTemplateTransaction;
                    break;
                case NodeType.OutTransaction:
                    node.OffsetX = 900;
                    node.ContentTemplate = ContentTemplateTransaction;
                    break;
            }
            (Nodes as NodeCollection).Add(node);
            // The node's extra links are created only after the node has been added to the
            // collection.
            ConnectNodeToAlreadyExistingOnes(oNode);
        }

        /// <summary>
        /// Port IDs are built by string concatenation: ConnectNodes("100", "102") links
        /// "100SourcePort" to "102TargetPort". Calling it twice for the same pair adds a second
        /// connector.
        /// </summary>
        public void ConnectNodes(string FromId, string ToId)
        {
            // Connection between two nodes
            var connector = new ConnectorViewModel
            {
                SourcePortID = FromId + "SourcePort",
                TargetPortID = ToId + "TargetPort",

            };
            (Connectors as ConnectorCollection).Add(connector);
        }

    
        /// <summary>
        /// Each call steps lastYvalue first, so the five nodes stack 120 to 600 units below its
        /// starting value. Only 100 and 103 are connected, both to 102, and 101 and 104 stay
        /// unlinked.
        /// </summary>
        public void InitializeAfewNodes()
        {
            AddFifoNodeToDiagram(100, "IN");
            AddFifoNodeToDiagram(101, "IN");
            AddFifoNodeToDiagram(102, "OUT");
            AddFifoNodeToDiagram(103, "IN");
            AddFifoNodeToDiagram(104, "IN");
            ConnectNodes("100", "102");
            ConnectNodes("103", "102");
        }

        /// <summary>
        /// Unlike the overload that takes a TorsatraGenericNode, this one always steps lastYvalue
        /// first, so even the first node lands 120 below the stored value. A Direction other than
        /// "IN" or "OUT" leaves OffsetX at its default and sets no theme style.
        /// </summary>
        private void AddFifoNodeToDiagram(int Trx, string Direction)
        {
            this.lastYvalue += 120;
            NodeViewModel node = new NodeViewModel();
            node.ID = Trx.ToString();
            // Key is set to the same text as ID, unlike the other overload, which sets only ID.
            node.Key = Trx.ToString();
            node.OffsetY = this.lastYvalue;
            node.UnitHeight = this.defaultNodeHeigth;
            node.UnitWidth = this.defaultNodeWidht;
            node.Shape = resourceDictionary["Rectangle"];                   // Finding Rectangle among resource dictionary
            // These nodes show the transaction number as an annotation instead of a content
            // template.
            node.Annotations = new AnnotationCollection { new AnnotationEditorViewModel { Content = Trx.ToString() } };
            AddPortsToNode(node);
            
            switch (Direction)
            {
                case "IN":
                    node.OffsetX = 250;
                    node.ThemeStyleId = StyleId.DataFlowBoxIn;
                    break;
                case "OUT":
                    node.OffsetX = 900;
                    node.ThemeStyleId = StyleId.DataFlowBoxOut;
                    break;
            }

            (Nodes as NodeCollection).Add(node);
        }
    }
}
