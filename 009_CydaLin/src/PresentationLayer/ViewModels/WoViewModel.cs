using BMScommon;
using BravoBex.FancyCharts.Common;
using CydaLin.LogicOnly.Common;
using CydaLin.LogicOnly.Enums;
using CydaLin.LogicOnly.LogicExtender;
using Northwoods.GoXam.Model;

namespace CydaLin.PresentationLayer.ViewModels
{
    /// <summary>
    /// State of the work-order diagrams: the root node the builder fills, the GoXam model, the
    /// node count, the diagram type, the node styles and the logic extender queries.
    /// </summary>
    public class WoViewModel : ObservableModel
    {
        private GraphModel<TorsatraGenericNode, int> myGraphModel = new GraphModel<TorsatraGenericNode, int> { Modifiable = true };
        private int totalNodes;
        private TorsatraDiagramType diagramType;

        public TorsatraGenericNode RootNode { get; set; } = new TorsatraGenericNode { NodeType = NodeType.Root, Category = "Root", Key = 0 };

        public AddOnSharedData oAddOnSharedData { get; set; } = new AddOnSharedData();

        public TorsatraNodeStyles MyTorsatraNodeStyles { get; set; }

        public LogicExtenderQueriesList MyLogicExtenderQueriesList { get; set; } = new LogicExtenderQueriesList();

        public GraphModel<TorsatraGenericNode, int> MyGraphModel
        {
            get => myGraphModel;
            set
            {
                myGraphModel = value;
                OnPropertyChanged();
            }
        }

        public int TotalNodes
        {
            get => totalNodes;
            set
            {
                totalNodes = value;
                OnPropertyChanged();
            }
        }

        public TorsatraDiagramType DiagramType
        {
            get => diagramType;
            set
            {
                diagramType = value;
                OnPropertyChanged();
            }
        }
    }
}
