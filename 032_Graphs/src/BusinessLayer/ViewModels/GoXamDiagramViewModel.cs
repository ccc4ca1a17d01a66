using System.Collections.ObjectModel;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.WO;

namespace Graphs.BusinessLayer.ViewModels
{
    /// <summary>
    /// The work-order tree shown by UcGoXamWo: every node in AllNodesForGoXam, linked through
    /// ChildKeys, keyed by the running TotalNodesAnalyzed counter.
    /// </summary>
    public class GoXamDiagramViewModel
    {
        public ObservableCollection<TorsatraTreeModelNodeData> AllNodesForGoXam { get; set; } = new ObservableCollection<TorsatraTreeModelNodeData>();

        public int TotalNodesAnalyzed { get; set; }

        public string ConnectionStringSysadmSql { get; set; }

        /// <summary>
        /// Empties the tree; the key counter is left as it is.
        /// </summary>
        public void ClearTree()
        {
            AllNodesForGoXam.Clear();
        }

        /// <summary>
        /// Adds the root and everything WoTreeBuilder finds under it; the builder's keys continue
        /// from the counter, which then holds the last key given.
        /// </summary>
        public void BuildWoTree(ref TorsatraTreeModelNodeData oNode)
        {
            AllNodesForGoXam.Add(oNode);
            var builder = new WoTreeBuilder
            {
                AllNodesForGoXam = AllNodesForGoXam,
                TotalNodesAnalyzed = TotalNodesAnalyzed,
                ConnectionStringSysadmSql = ConnectionStringSysadmSql
            };
            builder.GetWoHeaders(ref oNode);
            TotalNodesAnalyzed = builder.TotalNodesAnalyzed;
        }
    }
}
