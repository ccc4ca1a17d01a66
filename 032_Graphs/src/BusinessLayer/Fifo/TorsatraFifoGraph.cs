using System.Collections.ObjectModel;
using Graphs.BusinessLayer.Common;

namespace Graphs.BusinessLayer.Fifo
{
    /// <summary>
    /// The nodes of a FIFO graph, linked through their ToKeys; a model that takes Nodes as its
    /// source shows later changes to it.
    /// </summary>
    public class TorsatraFifoGraph
    {
        public ObservableCollection<TorsatraGraphModelNodeData> Nodes { get; } = new ObservableCollection<TorsatraGraphModelNodeData>();
    }
}
