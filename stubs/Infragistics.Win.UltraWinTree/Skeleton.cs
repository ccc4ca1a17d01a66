using System;
using System.Windows.Forms;
namespace Infragistics.Win.UltraWinTree
{
    public enum ViewStyle { Standard = 0, OutlookExpress = 2, Office2007 = 3 }
    public enum ShowExpansionIndicator { Default, Always, CheckOnExpand = 4 }
    public class UltraTree : TreeView { }
    public class UltraTreeNode { public UltraTreeNode() { } protected UltraTreeNode(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) { } }
    public class Override { }
    public class UltraTreeColumnSet { }
    public class UltraTreeColumn { }
    public class UltraTreeNodeColumn : UltraTreeColumn { }
    public class UltraTreeNodeCell { }
    public class TreeNodesCollection { }
    public class NodeEnumerator { }
    public class TreeColumnsCollection { public class UltraTreeNodeColumnEnumerator { } }
    public class TreeNodeCellsCollection { public class UltraTreeNodeCellEnumerator { } }
    public class UltraTreePrintDocument { }
    public class NodeEventArgs : EventArgs { }
    public class CancelableNodeEventArgs : EventArgs { }
    public class AfterCellExitEditModeEventArgs : EventArgs { }
    public class DataErrorEventArgs : EventArgs { }
}
