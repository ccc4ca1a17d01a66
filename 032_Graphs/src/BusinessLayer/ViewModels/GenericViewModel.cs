using System.ComponentModel;
using CydaLin.LogicOnly.Common;
using Graphs.BusinessLayer.Common;
using Northwoods.GoXam.Model;

namespace Graphs.BusinessLayer.ViewModels
{
    /// <summary>
    /// State of UcGoXamGeneric: the root node the builder fills (its ids are typed in the screen),
    /// the GoXam model drawn from it and the node count.
    /// </summary>
    public class GenericViewModel : INotifyPropertyChanged
    {
        private GraphModel<TorsatraGraphModelNodeData, int> _graphModel = new GraphModel<TorsatraGraphModelNodeData, int>();
        private int _totalNumberOfNodes;

        public event PropertyChangedEventHandler PropertyChanged;

        public TorsatraGenericNode bmsGenericNode { get; set; } = new TorsatraGenericNode();

        public GraphModel<TorsatraGraphModelNodeData, int> graphModel
        {
            get => _graphModel;
            set
            {
                _graphModel = value;
                PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(nameof(graphModel)));
            }
        }

        public GraphModel<TorsatraGenericNode, int> graphModelBms { get; set; } = new GraphModel<TorsatraGenericNode, int>();

        public int totalNumberOfNodes
        {
            get => _totalNumberOfNodes;
            set
            {
                _totalNumberOfNodes = value;
                PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(nameof(totalNumberOfNodes)));
            }
        }
    }
}
